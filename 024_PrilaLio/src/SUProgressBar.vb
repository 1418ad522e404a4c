' Toolbox-visible progress bar that adds only a ProgressBar toolbox icon to VB6ProgressBar.
Imports System.Drawing
Imports System.ComponentModel
Imports System.ComponentModel.Design

Imports VBLibrary

<ToolboxBitmap(GetType(System.Windows.Forms.ProgressBar))>
<ToolboxItem(True)>
Public Class SUProgressBar
    Inherits VB6ProgressBar

End Class
