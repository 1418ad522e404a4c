' Turns each tab selection into a Changing event whose handlers can cancel the switch before the
' base selection handling runs; ActiveTab is a second name for the base Tab.
Option Explicit On

Imports System.ComponentModel
Imports VBLibrary

<DefaultEvent("DblClick"), ToolboxBitmap(GetType(TabControl)), ToolboxItem(True)>
<VB6Object("suComCtl.ocxTab", _
    DefaultPropertyValues:="SizeMode=1,MultiLine=True,ShowToolTips=True,BackColor=&H8000000F", _
    DefaultMember:="Tab", _
    IgnoreMembers:="Tabs|TabHeight|Tab\(.+|TabCaption\(.+|TabPicture\(.+", _
    TranslateProperties:="MultiLine=Multiline")>
Public Class SUTab
    Inherits SUSSTab

    ''' <summary>
    ''' Both arguments are ByRef, but only Cancel is read back by OnSelecting; a handler's change to
    ''' NextTab is ignored.
    ''' </summary>
    Public Delegate Sub ChangingEventHandler(ByRef NextTab As Short, ByRef Cancel As Boolean)
    Public Shadows Event Changing As ChangingEventHandler

    <Browsable(False), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    EditorBrowsable(EditorBrowsableState.Never), _
    Obsolete("Utilizar [Tab]"), _
    VB6Translate("Tab", VB6WarningID.None)>
    Public Shadows Property ActiveTab As Short
        Get
            ' Reads and writes go straight through to the base Tab, so ActiveTab and Tab never
            ' differ.
            Return MyBase.Tab
        End Get
        Set(value As Short)
            MyBase.Tab = value
        End Set
    End Property

    Public Sub New()
    End Sub

    Protected Overrides Sub OnSelecting(ByVal e As TabControlCancelEventArgs)
        Dim nextIndex As Short = e.TabPageIndex
        ' Cancel starts from the current e.Cancel, so a handler that leaves it alone keeps an
        ' earlier cancel.
        Dim cancel As Boolean = e.Cancel
        RaiseEvent Changing(nextIndex, cancel)
        ' Written back before calling the base, so base Selecting handlers see the cancel
        ' decision.
        e.Cancel = cancel
        MyBase.OnSelecting(e)
    End Sub
End Class
