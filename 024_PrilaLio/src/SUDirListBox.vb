' A toolbox directory list box that adds nothing to VB6DirListBox.
Imports System.ComponentModel
Imports VBLibrary

<ToolboxBitmap(GetType(TreeView)), ToolboxItem(True)>
Public Class SUDirListBox
    Inherits VB6DirListBox


End Class
