Partial Class frmDefinicaoRelatorio
    Inherits PrilaLio.SUForm

    Public WithEvents cmdLimpaFigura As PrilaLio.SUCommandButton
    Public WithEvents cmdProcura As PrilaLio.SUCommandButton
    Public WithEvents imgFigura As PrilaLio.SUPictureBox
    Public WithEvents Label38 As PrilaLio.SULabel
    Public WithEvents fraDimensoes As PrilaLio.SUFrame
    Public WithEvents mskAlturaFigura As PrilaLio.BravoVex
    Public WithEvents mskComprimentoFigura As PrilaLio.BravoVex
    Public WithEvents fraReplicacao As PrilaLio.SUFrame
    Public WithEvents cmdCarregaRelatorios As PrilaLio.SUCommandButton
    Public WithEvents lstRelatorios As PrilaLio.SUListBox
    Public WithEvents Label41 As PrilaLio.SULabel
    Public WithEvents fraPosicionamento As PrilaLio.SUFrame
    Public WithEvents mskCoordenadaXFigura As PrilaLio.BravoVex
    Public WithEvents mskCoordenadaYFigura As PrilaLio.BravoVex
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents dlgConfPrn As PrilaLio.SUCommonDialog
    Public WithEvents chkInIntegradoGD As PrilaLio.SUCheckBox
    Public WithEvents mskTpDocumentoGD As PrilaLio.BravoVex
End Class
