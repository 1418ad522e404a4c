Partial Class frmProcesso
    Inherits PrilaLio.SUForm

    Public WithEvents imgDocAnexado As PrilaLio.SUImageList
    Public WithEvents imgEmail As PrilaLio.SUImageList
    Public WithEvents imgVara As PrilaLio.SUImageList
    Public WithEvents imgSite As PrilaLio.SUImageList
    Public WithEvents tabProcesso As PrilaLio.SUTab
    Public WithEvents tabProcesso_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents lblOrgao As PrilaLio.SULabel
    Public WithEvents lblVara As PrilaLio.SULabel
    Public WithEvents lblSituacaoProcesso As PrilaLio.SULabel
    Public WithEvents lblJulgamento As PrilaLio.SULabel
    Public WithEvents Label1 As PrilaLio.SULabel
    Public WithEvents lblInstancia As PrilaLio.SULabel
    Public WithEvents Label19 As PrilaLio.SULabel
    Public WithEvents Label22 As PrilaLio.SULabel
    Public WithEvents Label23 As PrilaLio.SULabel
    Public WithEvents Label24 As PrilaLio.SULabel
    Public WithEvents Label32 As PrilaLio.SULabel
    Public WithEvents lblFase As PrilaLio.SULabel
    Public WithEvents Label33 As PrilaLio.SULabel
    Public WithEvents lblValorCustas As PrilaLio.SULabel
    Public WithEvents Label2 As PrilaLio.SULabel
    Public WithEvents lblPrefixoPasta As PrilaLio.SULabel
    Public WithEvents msknrSeqPasta As PrilaLio.BravoVex
    Public WithEvents mskvlEstimado As PrilaLio.BravoVex
    Public WithEvents mskvlPedidoCausa As PrilaLio.BravoVex
    Public WithEvents mskvlCausa As PrilaLio.BravoVex
    Public WithEvents mskvlSucumbRecebido As PrilaLio.BravoVex
    Public WithEvents mskvlsucumbCalculado As PrilaLio.BravoVex
    Public WithEvents mskNrVolumes As PrilaLio.BravoVex
    Public WithEvents mskNrFolhas As PrilaLio.BravoVex
    Public WithEvents mskNrPasta As PrilaLio.BravoVex
    Public WithEvents mskcdOrgao As PrilaLio.BravoVex
    Public WithEvents mskcdVara As PrilaLio.BravoVex
    Public WithEvents mskDtDistribuicao As PrilaLio.BravoVex
    Public WithEvents mskdtInclusao As PrilaLio.BravoVex
    Public WithEvents mskCdArea As PrilaLio.BravoVex
    Public WithEvents mskCdTipoAcao As PrilaLio.BravoVex
    Public WithEvents mskcdAssunto As PrilaLio.BravoVex
    Public WithEvents picEmailVara As PrilaLio.SUPictureBox
    Public WithEvents picSiteHabilitado As PrilaLio.SUPictureBox
End Class
