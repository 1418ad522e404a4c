' Exposes each utility form of this library as a read-only property that returns the form's
' default instance from My.Forms, so code elsewhere can refer to a form by its bare name. A Public
' Module's members can be used without qualification, and each getter only forwards to My.Forms
' without doing any work of its own.
Imports System.Windows.Forms

''' <summary>
'''    Fornece propriedades de todos os formulários da biblioteca LannoLia que estão
'''    na região "Utilitários".
''' </summary>
Public Module modSUFORMS

    ''' <summary>
    ''' The property and the form class share one name. In the As clause the name resolves to the
    ''' class. In code it resolves to this property.
    ''' </summary>
    Public ReadOnly Property frmAutorizacao() As frmAutorizacao
        Get
            ' My.Forms creates the default instance the first time it is read. It hands back that
            ' same object until the form is disposed, then builds a fresh one, so field and
            ' control values set on a closed form are gone on the next access.
            Return My.Forms.frmAutorizacao
        End Get
    End Property

    Public ReadOnly Property frmCaminhoArquivo() As frmCaminhoArquivo
        Get
            Return My.Forms.frmCaminhoArquivo
        End Get
    End Property

    Public ReadOnly Property frmCancelaRelatorio() As frmCancelaRelatorio
        Get
            Return My.Forms.frmCancelaRelatorio
        End Get
    End Property

    Public ReadOnly Property frmConfiguracoesRelatorio() As frmConfiguracoesRelatorio
        Get
            Return My.Forms.frmConfiguracoesRelatorio
        End Get
    End Property

    Public ReadOnly Property frmConfiguracoesRelatorioXLS() As frmConfiguracoesRelatorioXLS
        Get
            Return My.Forms.frmConfiguracoesRelatorioXLS
        End Get
    End Property

    Public ReadOnly Property frmConsultaTabela() As frmConsultaTabela
        Get
            Return My.Forms.frmConsultaTabela
        End Get
    End Property

    Public ReadOnly Property frmCopiaSeguranca() As frmCopiaSeguranca
        Get
            Return My.Forms.frmCopiaSeguranca
        End Get
    End Property

    Public ReadOnly Property frmDefinicaoRelatorio() As frmDefinicaoRelatorio
        Get
            Return My.Forms.frmDefinicaoRelatorio
        End Get
    End Property

    Public ReadOnly Property frmEquivalenciaFontes() As frmEquivalenciaFontes
        Get
            Return My.Forms.frmEquivalenciaFontes
        End Get
    End Property

    Public ReadOnly Property frmFormatacaoDocumento() As frmFormatacaoDocumento
        Get
            Return My.Forms.frmFormatacaoDocumento
        End Get
    End Property

    Public ReadOnly Property frmHierarquiaMenus() As frmHierarquiaMenus
        Get
            Return My.Forms.frmHierarquiaMenus
        End Get
    End Property

    ''' <summary>
    ''' Like every getter here, this returns the single shared instance, so two callers cannot each
    ''' hold a separate copy through this property.
    ''' </summary>
    Public ReadOnly Property frmImpressaoFormatacaoDocumento() As frmImpressaoFormatacaoDocumento
        Get
            Return My.Forms.frmImpressaoFormatacaoDocumento
        End Get
    End Property

    Public ReadOnly Property frmInserirCampos() As frmInserirCampos
        Get
            Return My.Forms.frmInserirCampos
        End Get
    End Property

    Public ReadOnly Property frmNomeFonte() As frmNomeFonte
        Get
            Return My.Forms.frmNomeFonte
        End Get
    End Property

    Public ReadOnly Property frmMontaMenus() As frmMontaMenus
        Get
            Return My.Forms.frmMontaMenus
        End Get
    End Property

    Public ReadOnly Property frmPathDatabase() As frmPathDatabase
        Get
            Return My.Forms.frmPathDatabase
        End Get
    End Property

    Public ReadOnly Property frmSenha() As frmSenha
        Get
            Return My.Forms.frmSenha
        End Get
    End Property

    Public ReadOnly Property frmVisualizacaoRelatorioXLS() As frmVisualizacaoRelatorioXLS
        Get
            Return My.Forms.frmVisualizacaoRelatorioXLS
        End Get
    End Property

End Module
