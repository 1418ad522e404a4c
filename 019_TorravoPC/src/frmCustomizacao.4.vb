' Declares, in one part of a partial form class that inherits PrilaLio.SUForm, a set of WithEvents
' control fields and four Friend enums whose members are numbered implicitly from zero.
Partial Friend Class frmCustomizacao
    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Because these fields are WithEvents, methods with Handles clauses on them get the control's
    ''' events, and assigning a new control to a field moves those handlers from the old control to
    ''' the new one.
    ''' </summary>
    Public WithEvents lblTJENomeLocalCertificadoCDA As PrilaLio.SULabel
    Public WithEvents fraTJECertificadoAutenticacao As PrilaLio.SUFrame
    Public WithEvents mskTJENomeCertificado As PrilaLio.BravoVex
    Public WithEvents lblTJELocalCertificado As PrilaLio.SULabel
    Public WithEvents lblTJENomeLocalCertificado As PrilaLio.SULabel
    Public WithEvents fraTJECertificadoPeticao As PrilaLio.SUFrame
    Public WithEvents chkTJECertificadoPeticao As PrilaLio.SUCheckBox
    Public WithEvents mskTJENomeCertificadoPeticao As PrilaLio.BravoVex
    Public WithEvents lblTJENomeLocalCertificadoPeticao As PrilaLio.SULabel
    Public WithEvents lblTJELocalCertificadoPeticao As PrilaLio.SULabel
    Public WithEvents tabCustomizacao_TabPage6 As System.Windows.Forms.TabPage
    Public WithEvents fraTabAcessorias As PrilaLio.SUFrame
    Public WithEvents chkinAtuRegTabAcessoria As PrilaLio.SUCheckBox
    Public WithEvents fraCertidaoDA As PrilaLio.SUFrame
    Public WithEvents fraCadastro As PrilaLio.SUFrame
    Public WithEvents chkinAtuRegCadastro As PrilaLio.SUCheckBox
    Public WithEvents Label5 As PrilaLio.SULabel
    Public WithEvents fraExecutado As PrilaLio.SUFrame
    Public WithEvents chkinMantemExecutado As PrilaLio.SUCheckBox
    Public WithEvents chkinNome As PrilaLio.SUCheckBox
    Public WithEvents chkinCPFCNPJ As PrilaLio.SUCheckBox
    Public WithEvents chkinContrGlobal As PrilaLio.SUCheckBox
    Public WithEvents Label3 As PrilaLio.SULabel
    Public WithEvents Label4 As PrilaLio.SULabel
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As PrilaLio.SUButtonBarButton
    Public WithEvents ocxMask4 As PrilaLio.BravoVex
    Public WithEvents cmdFechar As PrilaLio.SUCommandButton
    Public WithEvents cmdCarregar As PrilaLio.SUCommandButton
    Public WithEvents chkTipoDocumento As PrilaLio.SUCheckBox
    Public WithEvents chkTipoDiversa As PrilaLio.SUCheckBox
    Public WithEvents chkAssunto As PrilaLio.SUCheckBox
    Public WithEvents chkCompetenciaeClasse As PrilaLio.SUCheckBox
    Public WithEvents chkForo As PrilaLio.SUCheckBox
    Public WithEvents cbVerificarAtualizacaoCDA As PrilaLio.SUCheckBox
    Public WithEvents mskTJETamanhoAnexo As PrilaLio.BravoVex

    ''' <summary>
    ''' Members take consecutive values from 0, so Geral is 0, ParametrosTJE is 5 and Integracao is
    ''' 6; inserting or reordering a member changes the value of every member after it.
    ''' </summary>
    Friend Enum Enum_Abas
        Geral
        ExecucaoFiscal
        ParametrosTJRJ
        ParametrosTJSP
        ParametrosTJSAJ
        ParametrosTJE
        Integracao
    End Enum

    ''' <summary>
    ''' Values follow position, not the digit in the name: DetalheTipo1 is 0, DetalheTipo3 is 1 and
    ''' ConfiguracaoEnvioTx is 2.
    ''' </summary>
    Friend Enum Enum_AbasRJ
        DetalheTipo1
        DetalheTipo3
        ConfiguracaoEnvioTx
    End Enum

    ''' <summary>
    ''' Configuracao is 0 and Certificados is 1, the same names and values as Enum_AbasTJE, though
    ''' the two remain distinct types.
    ''' </summary>
    Friend Enum Enum_AbasSAJ
        Configuracao
        Certificados
    End Enum

    Friend Enum Enum_AbasTJE
        Configuracao
        Certificados
    End Enum

End Class
