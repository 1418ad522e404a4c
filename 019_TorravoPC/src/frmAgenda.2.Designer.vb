Partial Class frmAgenda
    Inherits PrilaLio.SUForm

    Public WithEvents fraProcesso As PrilaLio.SUFrame
    Public WithEvents Label24 As PrilaLio.SULabel
    Public WithEvents lblVara As PrilaLio.SULabel
    Public WithEvents Label22 As PrilaLio.SULabel
    Public WithEvents lblOrgao As PrilaLio.SULabel
    Public WithEvents lblDistribuicao As PrilaLio.SULabel
    Public WithEvents Label19 As PrilaLio.SULabel
    Public WithEvents lblnmReu As PrilaLio.SULabel
    Public WithEvents Label4 As PrilaLio.SULabel
    Public WithEvents lblnmAutor As PrilaLio.SULabel
    Public WithEvents Label1 As PrilaLio.SULabel
    Public WithEvents lbldsAssunto As PrilaLio.SULabel
    Public WithEvents Label13 As PrilaLio.SULabel
    Public WithEvents lbldsTipo As PrilaLio.SULabel
    Public WithEvents lbldsArea As PrilaLio.SULabel
    Public WithEvents Label6 As PrilaLio.SULabel
    Public WithEvents Label5 As PrilaLio.SULabel
    Public WithEvents fraResponsavel As VBLibrary.VB6SSFrame
    Public WithEvents lblDsCompromisso As PrilaLio.SULabel
    Public WithEvents SSFrame1 As VBLibrary.VB6SSFrame
    Public WithEvents cmbPeriodo As PrilaLio.SUComboBox
    Public WithEvents cmbSituacao As PrilaLio.SUComboBox
    Public WithEvents cboCompromissoFiltro As PrilaLio.SUComboBox
    Public WithEvents mskcdProcesso As PrilaLio.BravoVex
    Public WithEvents mskdtinicial As PrilaLio.BravoVex
    Public WithEvents mskdtfinal As PrilaLio.BravoVex
    Public WithEvents mskcdVara As PrilaLio.BravoVex
    Public WithEvents mskcdOrgao As PrilaLio.BravoVex
    Public WithEvents Label20 As PrilaLio.SULabel
    Public WithEvents Label21 As PrilaLio.SULabel
    Public WithEvents Label17 As PrilaLio.SULabel
    Public WithEvents Label16 As PrilaLio.SULabel
    Public WithEvents Label15 As PrilaLio.SULabel
    Public WithEvents Label3 As PrilaLio.SULabel
    Public WithEvents Label14 As PrilaLio.SULabel
    Public WithEvents Label10 As PrilaLio.SULabel
    Public WithEvents Calendario As VBLibrary.VB6MonthView
    Public WithEvents mskcdPessoa As PrilaLio.BravoVex
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B04 As PrilaLio.SUButtonBarButton
    Public WithEvents trgAgenda As PrilaLio.SUGrid
    Public WithEvents fraNovoCompromisso As VBLibrary.VB6SSFrame
    Public WithEvents cmbSituacaoFrame As PrilaLio.SUComboBox
    Public WithEvents cmdGrava As PrilaLio.SUCommandButton
    Public WithEvents cboCompromisso As PrilaLio.SUComboBox
    Public WithEvents cmdCancela As PrilaLio.SUCommandButton
    Public WithEvents cboTipoCompromisso As PrilaLio.SUComboBox
    Public WithEvents mskdsCompromisso As PrilaLio.BravoVex
    Public WithEvents mskhrAgenda As PrilaLio.BravoVex
    Public WithEvents mskdtAgenda As PrilaLio.BravoVex

End Class
