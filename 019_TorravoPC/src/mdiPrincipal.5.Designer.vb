Partial Class mdiPrincipal
    Inherits PrilaLio.SUMdiForm


    Public WithEvents mnuAjuda As PrilaLio.SUMenu
    Public WithEvents mnuAjudaPCcetil As PrilaLio.SUMenu
    Public WithEvents mnuSuporteTraco3 As ToolStripSeparator
    Public WithEvents mnuSobre As PrilaLio.SUMenu
    Public WithEvents imlIcone16_Control As System.Windows.Forms.ImageList
    Public WithEvents mnuNovidades As PrilaLio.SUMenu
    Public WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents mnuConsultaCDA As PrilaLio.SUMenu
    Friend WithEvents mnuImportacaoCDA As PrilaLio.SUMenu
    Friend WithEvents nmuConversaoCDA As PrilaLio.SUMenu
    Public WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents VB6Menu1 As PrilaLio.SUMenu
    Friend WithEvents nmuConversaoPeticao As PrilaLio.SUMenu
    Public WithEvents hifen12 As ToolStripSeparator
    Friend WithEvents mnuRelPrecatorios As PrilaLio.SUMenu
    Friend WithEvents mnuImportaPeticoes As PrilaLio.SUMenu
    Friend WithEvents mnuSincronizaCDA As PrilaLio.SUMenu
    Friend WithEvents mnuConProcessoTJ As ToolStripMenuItem
End Class
