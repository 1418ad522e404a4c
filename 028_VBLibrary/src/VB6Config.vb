' Holds process-wide settings as shared properties, so any assignment is seen by all code in the
' application domain and lasts until it is set again. Most are plain auto-properties that default
' to False or Nothing; a few start from an explicit value, and the drag icon is filled lazily from
' the project's resources.
Imports System.Drawing
Imports System.Windows.Forms

Public Class VB6Config

    Public Shared Property AccessibleAppName As String

    Public Shared Property ConvertIndexIntegerToShortRange As Boolean
    Public Shared Property ConvertUnicodeInKeyPress As Boolean = True
    Public Shared Property DBCSSupport As Boolean
    Public Shared Property DDEAllowLinkSend As Boolean
    Public Shared Property DDEAppTitle As String = My.Application.Info.Title

    Private Shared s_dragIcon As Bitmap
    Public Shared Property DragIcon As Bitmap
        Get
            ' The default resource is loaded only on a read that finds no icon, so assigning
            ' Nothing makes the next read reload the default instead of returning Nothing.
            If s_dragIcon Is Nothing Then
                s_dragIcon = My.Resources.DefaultDragIcon
            End If
            Return s_dragIcon
        End Get
        Set(value As Bitmap)
            s_dragIcon = value
        End Set
    End Property

    Public Shared Property FocusEventSupport As Boolean
    Public Shared Property HideFocusCues As Boolean
    Public Shared Property IgnoreAltKeyInMdiChildren As Boolean
    Public Shared Property IgnoreExceptionsInFinalizers As Boolean
    Public Shared Property IgnoreAltKeyInMdiParent As Boolean
    Public Shared Property LogFatalErrors As Boolean
    Public Shared Property ManageGDIClearMethodError As Boolean
    Public Shared Property ParseAssembliesAtStartup As Boolean = True
    Public Shared Property RaiseControlArrayEvents As Boolean
    Public Shared Property ReturnedNullValue As Object = VB6VariantMethods.Null6
    Public Shared Property ThrowOnUnsupportedMembers As Boolean
    Public Shared Property UseExCompositeStyle As Boolean
    Public Shared Property UserControlAutoScaleMode As AutoScaleMode = AutoScaleMode.None
    Public Shared Property UseVBPowerPack As Boolean
End Class
