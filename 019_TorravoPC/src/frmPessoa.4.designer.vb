Partial Class frmPessoa
    Inherits PrilaLio.SUForm

    Public WithEvents cmbEstadoCivil As PrilaLio.SUComboBox
    Public WithEvents cmbJuiz As PrilaLio.SUComboBox
    Public WithEvents cmbSexo As PrilaLio.SUComboBox
    Public WithEvents cmbNacionalidade As PrilaLio.SUComboBox
    Public WithEvents mskdtNascimento As PrilaLio.BravoVex
    Public WithEvents msksgEstadoNaturalidade As PrilaLio.BravoVex
    Public WithEvents msknmPai As PrilaLio.BravoVex
    Public WithEvents msknmMae As PrilaLio.BravoVex
    Public WithEvents LbDeficienteFisico As PrilaLio.SULabel
    Public WithEvents lbldtultimaAtualFisica As PrilaLio.SULabel
    Public WithEvents Label45 As PrilaLio.SULabel
    Public WithEvents Label46 As PrilaLio.SULabel
    Public WithEvents Label38 As PrilaLio.SULabel
    Public WithEvents Label41 As PrilaLio.SULabel
    Public WithEvents Label39 As PrilaLio.SULabel
    Public WithEvents frmDadosCadJuridica As PrilaLio.SUFrame
    Public WithEvents mskdtAbertura As PrilaLio.BravoVex
    Public WithEvents mskinscEstadual As PrilaLio.BravoVex
    Public WithEvents msknrCNPJ As PrilaLio.BravoVex
    Public WithEvents lbldtultimaAtualJuridica As PrilaLio.SULabel
    Public WithEvents Label48 As PrilaLio.SULabel
    Public WithEvents tabPessoa_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents tabEndereco As PrilaLio.SUTab
    Public WithEvents tabEndereco_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents fraCorrespondencia As PrilaLio.SUFrameNoBorder
End Class
