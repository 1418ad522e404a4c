Partial Class frmCustomizacao
    Inherits PrilaLio.SUForm

#Region " Windows Form Designer generated code "
Public WithEvents mskQdtParcelasAcordo As PrilaLio.BravoVex
Public WithEvents mskContaFundPerj As PrilaLio.BravoVex
Public WithEvents mskCCTaxaJudiciaria As PrilaLio.BravoVex
Public WithEvents mskCCAcrescimo As PrilaLio.BravoVex
Public WithEvents mskcdCCDistribuidor As PrilaLio.BravoVex
Public WithEvents mskcdCAARJ As PrilaLio.BravoVex
Public WithEvents mskcdAtosDistribuidores As PrilaLio.BravoVex
Public WithEvents mskcdAtosEscrivoesDividaAtiva As PrilaLio.BravoVex
Public WithEvents mskcdAtosOficiaisJustica As PrilaLio.BravoVex
Public WithEvents tabDetalhesTJERJ_TabPage2 As System.Windows.Forms.TabPage
Public WithEvents mskLogin As PrilaLio.BravoVex
Public WithEvents mskSenha As PrilaLio.BravoVex
Public WithEvents mskLink As PrilaLio.BravoVex
Public WithEvents optTpEnvio_000 As PrilaLio.SUOptionButton
Public WithEvents optTpEnvio_001 As PrilaLio.SUOptionButton
Public WithEvents tabCustomizacao_TabPage3 As System.Windows.Forms.TabPage
Public WithEvents Label6 As PrilaLio.SULabel
Public WithEvents trgCodigoProcessoSP As PrilaLio.SUGrid
Public WithEvents tabCustomizacao_TabPage4 As System.Windows.Forms.TabPage
Public WithEvents tabSAJConfCert As PrilaLio.SUSSTab
Public WithEvents tabSAJConfCert_TabPage0 As System.Windows.Forms.TabPage
Public WithEvents mskSAJFasePetInicial As PrilaLio.BravoVex
Public WithEvents chkSAJIntegraAutomatico As PrilaLio.SUCheckBox
Public WithEvents chkSAJIntegra As PrilaLio.SUCheckBox
Public WithEvents mskSAJURLWebservice As PrilaLio.BravoVex
Public WithEvents mskSAJcdDocPetInicial As PrilaLio.BravoVex
Public WithEvents mskSAJFasePetIntermediaria As PrilaLio.BravoVex
Public WithEvents mskSAJFaseIntimacao As PrilaLio.BravoVex
Public WithEvents mskProcuradorPrincipal As PrilaLio.BravoVex
Public WithEvents mskTipoCompromissoIntimacao As PrilaLio.BravoVex
Public WithEvents tabSAJConfCert_TabPage1 As System.Windows.Forms.TabPage
Public WithEvents fraCertAutenticacao As PrilaLio.SUFrame
Public WithEvents cmbSAJNomeLocalCertificado As PrilaLio.SUComboBox
Public WithEvents cmbSAJLocalCertificado As PrilaLio.SUComboBox
Public WithEvents mskSAJNomeCertificado As PrilaLio.BravoVex
#End Region 

End Class
