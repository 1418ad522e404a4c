' A toolbox common dialog that adds nothing to VB6CommonDialog.
Imports System.ComponentModel
Imports VBLibrary

<ToolboxBitmap(GetType(OpenFileDialog)), ToolboxItem(True)>
Public Class SUCommonDialog
    Inherits VB6CommonDialog


End Class
