Partial Friend Class frmCustomizacao
    Inherits PrilaLio.SUForm

    Public WithEvents tabCustomizacao As PrilaLio.SUSSTab
    Public WithEvents tabCustomizacao_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents chkImprimeLogo As PrilaLio.SUCheckBox
    Public WithEvents chkUtilizaDigitoCadastro As PrilaLio.SUCheckBox
    Public WithEvents mskcdMunPadrao As PrilaLio.BravoVex
    Public WithEvents mskcdProxProcesso As PrilaLio.BravoVex
    Public WithEvents mskcdProxEnvio As PrilaLio.BravoVex
    Public WithEvents fraDadosProcesso As PrilaLio.SUFrame
    Public WithEvents chkCamposProcesso As PrilaLio.SUCheckBox
    Public WithEvents chkNrDistribuicao As PrilaLio.SUCheckBox
    Public WithEvents lblPermiteAlteracao As PrilaLio.SULabel
    Public WithEvents Label1 As PrilaLio.SULabel
    Public WithEvents lblUFPadrao As PrilaLio.SULabel
    Public WithEvents tabCustomizacao_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents Label2 As PrilaLio.SULabel
    Public WithEvents trgFormulario As PrilaLio.SUGrid
    Public WithEvents mskcdPessoa As PrilaLio.BravoVex
    Public WithEvents mskcdArea As PrilaLio.BravoVex
    Public WithEvents mskcdTipoacao As PrilaLio.BravoVex
    Public WithEvents mskcdAssunto As PrilaLio.BravoVex
    Public WithEvents chkAnexaDocAutomaticamente As PrilaLio.SUCheckBox
    Public WithEvents tabCustomizacao_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents tabDetalhesTJERJ As PrilaLio.SUSSTab
    Public WithEvents tabDetalhesTJERJ_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents mskCCTJERJ As PrilaLio.BravoVex
    Public WithEvents mskCCCAARJ As PrilaLio.BravoVex
    Public WithEvents mskCCFUNDPERJ_Tipo1 As PrilaLio.BravoVex
    Public WithEvents mskCCFUNPERJ_Tipo1 As PrilaLio.BravoVex
    Public WithEvents tabDetalhesTJERJ_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents mskContaFUNPERJ_Tipo3 As PrilaLio.BravoVex
End Class
