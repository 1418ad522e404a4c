Partial Class frmDistribuicaoProcessos
    Inherits PrilaLio.SUForm

    Public WithEvents sstDistProcessos As PrilaLio.SUSSTab
    Public WithEvents sstDistProcessos_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents cmbSituacaoProcesso As PrilaLio.SUComboBox
    Public WithEvents cmbTipoProcedimento As PrilaLio.SUComboBox
    Public WithEvents cmbInNatureza As PrilaLio.SUComboBox
    Public WithEvents mskcdAssunto As PrilaLio.BravoVex
    Public WithEvents mskCdTipoAcao As PrilaLio.BravoVex
    Public WithEvents mskcdArea As PrilaLio.BravoVex
    Public WithEvents mskcdProcessoInicial As PrilaLio.BravoVex
    Public WithEvents mskcdProcessoFinal As PrilaLio.BravoVex
    Public WithEvents mskvlCausaInicial As PrilaLio.BravoVex
    Public WithEvents mskvlCausaFinal As PrilaLio.BravoVex
    Public WithEvents mskcdOrgao As PrilaLio.BravoVex
    Public WithEvents mskcdVara As PrilaLio.BravoVex
    Public WithEvents lblVara As PrilaLio.SULabel
    Public WithEvents Label24 As PrilaLio.SULabel
    Public WithEvents lblOrgao As PrilaLio.SULabel
    Public WithEvents Label19 As PrilaLio.SULabel
    Public WithEvents Label16 As PrilaLio.SULabel
    Public WithEvents lblAssunto As PrilaLio.SULabel
    Public WithEvents lblArea As PrilaLio.SULabel
    Public WithEvents lblTipoAcao As PrilaLio.SULabel
    Public WithEvents sstDistProcessos_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents trgProcessosSelecionados As PrilaLio.SUGrid
    Public WithEvents cmdMarcador As PrilaLio.SUCommandButton
    Public WithEvents sstDistProcessos_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents Label1 As PrilaLio.SULabel
    Public WithEvents Label2 As PrilaLio.SULabel
    Public WithEvents Label3 As PrilaLio.SULabel
    Public WithEvents Label4 As PrilaLio.SULabel
    Public WithEvents lblQtdProcessos As PrilaLio.SULabel
    Public WithEvents lblValorMedio As PrilaLio.SULabel
    Public WithEvents lblMenorValor As PrilaLio.SULabel
    Public WithEvents lblMaiorValor As PrilaLio.SULabel
    Public WithEvents trgSimulacao As PrilaLio.SUGrid
    Public WithEvents cmdSimulacao As PrilaLio.SUCommandButton
    Public WithEvents optOrigem_001 As PrilaLio.SUOptionButton
    Public WithEvents optOrigem_000 As PrilaLio.SUOptionButton
    Public WithEvents sstDistProcessos_TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents trgDistribuicao As PrilaLio.SUGrid
    Public WithEvents cmdDistribuir As PrilaLio.SUCommandButton
    Public WithEvents Picture1 As PrilaLio.SUPictureBox
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
End Class
