' Toolbox-visible vertical scroll bar that adds nothing but a VScrollBar icon to VB6VScrollBar.
Imports System.ComponentModel
Imports System.ComponentModel.Design

Imports VBLibrary

<ToolboxBitmap(GetType(System.Windows.Forms.VScrollBar))>
<ToolboxItem(True)>
Public Class SUVScrollBar
    Inherits VB6VScrollBar


End Class
