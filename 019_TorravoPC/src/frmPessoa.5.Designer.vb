Friend Partial Class frmPessoa
    Inherits PrilaLio.SUForm

    Public WithEvents tabEndereco_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents fraResidencial As PrilaLio.SUFrameNoBorder
    Public WithEvents tabEndereco_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents fraComercial As PrilaLio.SUFrameNoBorder
End Class
