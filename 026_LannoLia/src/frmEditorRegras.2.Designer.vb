Partial Class frmEditorRegras
    Inherits PrilaLio.SUForm

    Public WithEvents ImageList1 As PrilaLio.SUImageList
    Public WithEvents dlgArquivo As PrilaLio.SUCommonDialog
    Public WithEvents timScrollTreeView As PrilaLio.SUTimer
    Public WithEvents lvwRegras As PrilaLio.SUListView
    Public WithEvents ocxAbas As PrilaLio.SUTab
    Public WithEvents ocxAbas_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents picChamada As PrilaLio.SUPictureBox
    Public WithEvents fraChamada As PrilaLio.SUFrame
    Public WithEvents lblNomeComando As PrilaLio.SULabel
    Public WithEvents lblComandoChamada As PrilaLio.SULabel
    Public WithEvents lblNomeServico As PrilaLio.SULabel
    Public WithEvents lblServicoChamada As PrilaLio.SULabel
    Public WithEvents lblNomeGrupo As PrilaLio.SULabel
    Public WithEvents lblGrupoChamada As PrilaLio.SULabel
    Public WithEvents lblNomeChamada As PrilaLio.SULabel
    Public WithEvents lblChamada As PrilaLio.SULabel
    Public WithEvents fraLimite As PrilaLio.SUFrame
    Public WithEvents optDeAte As PrilaLio.SUOptionButton
    Public WithEvents optPeloMenos As PrilaLio.SUOptionButton
    Public WithEvents optSomenteUma As PrilaLio.SUOptionButton
    Public WithEvents optSemLimite As PrilaLio.SUOptionButton
    Public WithEvents mskLimiteMinimo As PrilaLio.BravoVex
    Public WithEvents mskPeloMenos As PrilaLio.BravoVex
    Public WithEvents mskLimiteMaximo As PrilaLio.BravoVex
    Public WithEvents lblDeAte As PrilaLio.SULabel
    Public WithEvents lblVezPeloMenos As PrilaLio.SULabel
    Public WithEvents lblVezDeAte As PrilaLio.SULabel
    Public WithEvents picRegra As PrilaLio.SUPictureBox
    Public WithEvents chkTipo As PrilaLio.SUCheckBox
    Public WithEvents chkFixa As PrilaLio.SUCheckBox
    Public WithEvents chkAtiva As PrilaLio.SUCheckBox
    Public WithEvents mskNomeRegra As PrilaLio.BravoVex
    Public WithEvents trgCondicoes As PrilaLio.SUGrid
    Public WithEvents trgAtribuicoes As PrilaLio.SUGrid
    Public WithEvents lblInstrucoes As PrilaLio.SULabel
    Public WithEvents lblServico As PrilaLio.SULabel
    Public WithEvents lblVersaoRegra As PrilaLio.SULabel
    Public WithEvents lblNrVersao As PrilaLio.SULabel
    Public WithEvents ocxAbas_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents txtScript As PrilaLio.SUTextBox
    Public WithEvents cmdMontaScript As PrilaLio.SUCommandButton
    Public WithEvents ocxAbas_TabPage2 As System.Windows.Forms.TabPage
End Class
