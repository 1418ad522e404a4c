''' <summary>
''' Runs a fixed sequence of checks: xxxx_Testa_Tudo calls each zzz helper in turn and returns True
''' once all have returned, while an exception from any helper passes up to its caller instead. Most
''' helpers only construct a form or class, which runs its constructor and field initialisation.
''' clsAutenticacao and frmSenha are also driven through ITestavel.Testa, and several forms are
''' handed, each with a paired clr type, to supInicializaFormModal.
''' </summary>
Module modXTestes
    
    Public Function xxxx_Testa_Tudo() As Boolean
        zzzTesta_clsAutenticacao()
        zzzTesta_clsParametros()
        zzzTesta_frmAutorizacaoTemporaria()
        zzzTesta_frmConexoesInterno()
        zzzTesta_frmConfiguracoesRelatorioInterno()
        zzzTesta_frmCopiaDefinicaoRelatorio()
        zzzTesta_frmDefinicaoRelatorioInterno()
        zzzTesta_frmDetalhesAutorizacaoTemporaria()
        zzzTesta_frmDetalhesEvento()
        zzzTesta_frmDuplaCustodia()
        zzzTesta_frmEditorRegras()
        zzzTesta_frmEquivalenciaFontesInterno()
        zzzTesta_frmEventos()
        zzzTesta_frmFormatacaoDocumentoInterno()
        zzzTesta_frmGruposUsuarios()
        zzzTesta_frmImpressaoFormatacaoDocumentoInterno()
        zzzTesta_frmLicencaUsoChavePublica()
        zzzTesta_frmMacroAcao()
        zzzTesta_frmManutencaoProgramaExterno()
        zzzTesta_frmNovoUsuarioSemNumeracaoAutomatica()
        zzzTesta_frmParametros()
        zzzTesta_frmPermissoes()
        zzzTesta_frmPersonalizacaoBarraBotoes()
        zzzTesta_frmProgramasExternos()
        zzzTesta_frmSenhaInterno()
        zzzTesta_frmSobre()
        zzzTesta_frmVisualizacaoRelatorioXLSInterno()
        zzzTeste_modTALMERIA()
        zzzTesta_modSUPRINT()
        zzzTeste_modSUSQL()

        Return True
    End Function


    Private Sub zzzTesta_clsAutenticacao()
        Dim cls As ITestavel = New clsAutenticacao
        cls.Testa()
    End Sub
    Private Sub zzzTesta_clsParametros()
        Dim cls As New clsParametros
    End Sub
    Private Sub zzzTesta_frmAutorizacaoTemporaria()
        supInicializaFormModal(Of frmAutorizacaoTemporaria, clrAutorizacaoTemporaria)()
    End Sub
    Private Sub zzzTesta_frmConexoesInterno()
        supInicializaFormModal(Of frmConexoes, clrConexoes)()
    End Sub
    Private Sub zzzTesta_frmConfiguracoesRelatorioInterno()
        Dim frm As New frmConfiguracoesRelatorio
    End Sub
    Private Sub zzzTesta_frmCopiaDefinicaoRelatorio()
        supInicializaFormModal(Of frmCopiaDefinicaoRelatorio, clrCopiaDefinicaoRelatorio)()
    End Sub
    Private Sub zzzTesta_frmDefinicaoRelatorioInterno()
        supInicializaFormModal(Of frmDefinicaoRelatorio, clrDefinicaoRelatorio)()
    End Sub
    Private Sub zzzTesta_frmDetalhesAutorizacaoTemporaria()
        supInicializaFormModal(Of frmDetalhesAutorizacaoTemporaria, clrDetalhesAutorizacaoTemporaria)()
    End Sub
    Private Sub zzzTesta_frmDetalhesEvento()
        supInicializaFormModal(Of frmDetalhesEvento, clrDetalhesEvento)()
    End Sub
    Private Sub zzzTesta_frmDuplaCustodia()
        supInicializaFormModal(Of frmDuplaCustodia, clrDuplaCustodia)()
    End Sub
    Private Sub zzzTesta_frmEditorRegras()
        Dim frm As New frmEditorRegras
    End Sub
    Private Sub zzzTesta_frmEquivalenciaFontesInterno()
        Dim frm As New frmEquivalenciaFontes
    End Sub
    Private Sub zzzTesta_frmEventos()
        supInicializaFormModal(Of frmEventos, clrEventos)()
    End Sub
    Private Sub zzzTesta_frmFormatacaoDocumentoInterno()
        Dim frm As New frmFormatacaoDocumento
        Dim rsMarcadores As VBLibrary.DAORecordset
        Dim rsNumeros As VBLibrary.DAORecordset
        Dim rsValores As VBLibrary.DAORecordset
        Dim rsDados As VBLibrary.DAORecordset
        Dim frq As VBLibrary.DAORecordset

        If rsMarcadores IsNot Nothing Then rsMarcadores.Close()
        If rsNumeros IsNot Nothing Then rsNumeros.Close()
        If rsValores IsNot Nothing Then rsValores.Close()
        If rsDados IsNot Nothing Then rsDados.Close()
        If frq IsNot Nothing Then frq.Close()
    End Sub
    Private Sub zzzTesta_frmGruposUsuarios()
        Dim frm As New frmGruposUsuarios
    End Sub
    Private Sub zzzTesta_frmImpressaoFormatacaoDocumentoInterno()
        Dim frm As New frmImpressaoFormatacaoDocumento
    End Sub
    Private Sub zzzTesta_frmLicencaUsoChavePublica()
        Dim frm As New frmLicencaUsoChavePublica
    End Sub
    Private Sub zzzTesta_frmMacroAcao()
        Dim frm As New frmMacroAcao
    End Sub
    Private Sub zzzTesta_frmManutencaoProgramaExterno()
        Dim frm As New frmManutencaoProgramaExterno
    End Sub
    Private Sub zzzTesta_frmNovoUsuarioSemNumeracaoAutomatica()
        Dim frm As New frmNovoUsuarioSemNumeracaoAutomatica
    End Sub
    Private Sub zzzTesta_frmParametros()
        Dim frm As New frmParametros
    End Sub
    Private Sub zzzTesta_frmPermissoes()
        Dim frm As New frmPermissoes
    End Sub
    Private Sub zzzTesta_frmPersonalizacaoBarraBotoes()
        Dim frm As New frmPersonalizacaoBarraBotoes
    End Sub
    Private Sub zzzTesta_frmProgramasExternos()
        Dim frm As New frmProgramasExternos
    End Sub
    Private Sub zzzTesta_frmSenhaInterno()
        Dim frm As ITestavel = CType(New frmSenha, ITestavel)
        frm.Testa()
    End Sub
    Private Sub zzzTesta_frmSobre()
        Dim frm As New frmSobre
    End Sub
    Private Sub zzzTesta_frmVisualizacaoRelatorioXLSInterno()
        Dim frm As New frmVisualizacaoRelatorioXLS
    End Sub
    Private Sub zzzTesta()
        Dim frm As New frmAbertura
    End Sub
    Private Sub zzzTeste_modTALMERIA()

    End Sub
    Private Sub zzzTesta_modSUPRINT()

    End Sub
    Private Sub zzzTeste_modSUSQL()

    End Sub
End Module
