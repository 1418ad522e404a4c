' Declares four public image lists as WithEvents, so Handles clauses can attach to their events,
' and a five-member enumeration.
Partial Friend Class frmProcesso
    Inherits PrilaLio.SUForm

    Public WithEvents imgSite_Control As System.Windows.Forms.ImageList
    Public WithEvents imgVara_Control As System.Windows.Forms.ImageList
    Public WithEvents imgEmail_Control As System.Windows.Forms.ImageList
    Public WithEvents imgDocAnexado_Control As System.Windows.Forms.ImageList

#Region " Variáveis p/ Desenvolvimento "

#End Region

#Region " Enumerações "
    ''' <summary>
    ''' Members take the default values 0 to 4 in declaration order, so reordering or inserting one
    ''' changes the numbers behind the others.
    ''' </summary>
    Friend Enum Enum_Abas
        DadosGerais
        Certidoes
        Pessoas
        Observacoes
        IntegracaoTJE
    End Enum
#End Region

End Class
