' Toolbox-visible horizontal scroll bar that adds nothing to VB6HScrollBar beyond its toolbox
' icon.
Imports System.ComponentModel
Imports System.ComponentModel.Design

Imports VBLibrary

<ToolboxBitmap(GetType(System.Windows.Forms.HScrollBar))>
<ToolboxItem(True)>
Public Class SUHScrollBar
    Inherits VB6HScrollBar


End Class
