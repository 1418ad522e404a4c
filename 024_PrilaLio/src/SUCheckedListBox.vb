' A toolbox checked list box that adds nothing to VB6CheckedListBox.
Imports System.ComponentModel
Imports VBLibrary

<ToolboxBitmap(GetType(CheckedListBox)), ToolboxItem(True)>
Public Class SUCheckedListBox
    Inherits VB6CheckedListBox


End Class
