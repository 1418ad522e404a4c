Partial Class frmProcesso
    Inherits PrilaLio.SUForm

    Public WithEvents picEmailHabilitado As PrilaLio.SUPictureBox
    Public WithEvents cmbInNatureza As PrilaLio.SUComboBox
    Public WithEvents cmbTipoProcedimento As PrilaLio.SUComboBox
    Public WithEvents cmbSituacaoProcesso As PrilaLio.SUComboBox
    Public WithEvents cmbProbabilidadePerda As PrilaLio.SUComboBox
    Public WithEvents cmbTipoPrefixoPasta As PrilaLio.SUComboBox
    Public WithEvents tabProcesso_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents trgPessoaOutras As PrilaLio.SUGrid
    Public WithEvents trgPessoaClientes As PrilaLio.SUGrid
    Public WithEvents tabProcesso_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents trgCertidao As PrilaLio.SUGrid
    Public WithEvents tabProcesso_TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents Label7 As PrilaLio.SULabel
    Public WithEvents mskdsObservacao As PrilaLio.BravoVex
    Public WithEvents tabProcesso_TabPage4 As System.Windows.Forms.TabPage
    Public WithEvents lblTJEPrioridade As PrilaLio.SULabel
    Public WithEvents trgTJERepresProcesso As PrilaLio.SUGrid
    Public WithEvents trgTJEParteProcesso As PrilaLio.SUGrid
    Public WithEvents mskTJENivelSigilo As PrilaLio.BravoVex
    Public WithEvents cmbTJEPrioridade As PrilaLio.SUComboBox
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As PrilaLio.SUButtonBarButton
    Public WithEvents picDocAnexado As PrilaLio.SUPictureBox
    Public WithEvents mskNrDistribuicao As PrilaLio.BravoVex
    Public WithEvents mskcdProcesso As PrilaLio.BravoVex
    Public WithEvents mskcdprocessoOrigem As PrilaLio.BravoVex
    Public WithEvents lblUltimaAtualizacao As PrilaLio.SULabel
    Public WithEvents Label3 As PrilaLio.SULabel
    Public WithEvents lblInRejeitadoTj As PrilaLio.SULabel
    Public WithEvents Label14 As PrilaLio.SULabel
    Public WithEvents lblCdEnvio As PrilaLio.SULabel
    Public WithEvents Label26 As PrilaLio.SULabel
End Class
