' Declares fields of an MDI parent form derived from SUMdiForm: two interface-typed controllers, a
' progress helper, a menu control array and eight status bar panels.
Imports PrilaLio

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Friend Partial Class mdiPrincipal
    Inherits PrilaLio.SUMdiForm

    ''' <summary>
    ''' Typed by interface, so any implementing controller can be assigned here.
    ''' </summary>
    Private _certidaoDividaAtivaControlador As Global.IXRORA.Controlador.ICertidaoDividaAtivaControlador
    Private _processoControlador As Global.IXRORA.Controlador.IProcessoControlador
    Private _controleProgresso As Global.TORRAVO.Utils.ControleProgresso
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Menu items kept in one indexed collection instead of separate fields.
    ''' </summary>
    Public mnuProgramaExterno As VBLibrary.VB6ControlArray(Of PrilaLio.SUMenu)
    ''' <summary>
    ''' Panels P01 to P08 are separate fields, each addressed by name.
    ''' </summary>
    Public stbMDI_P01 As PrilaLio.SUStatusBarPanel
    Public stbMDI_P02 As PrilaLio.SUStatusBarPanel
    Public stbMDI_P03 As PrilaLio.SUStatusBarPanel
    Public stbMDI_P04 As PrilaLio.SUStatusBarPanel
    Public stbMDI_P05 As PrilaLio.SUStatusBarPanel
    Public stbMDI_P06 As PrilaLio.SUStatusBarPanel
    Public stbMDI_P07 As PrilaLio.SUStatusBarPanel
    Public stbMDI_P08 As PrilaLio.SUStatusBarPanel

End Class
