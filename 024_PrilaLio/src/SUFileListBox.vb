' A toolbox file list box that adds nothing to VB6FileListBox.
Imports System.ComponentModel
Imports VBLibrary

<ToolboxBitmap(GetType(ListBox)), ToolboxItem(True)>
Public Class SUFileListBox
    Inherits VB6FileListBox


End Class
