' A toolbox drive list box that adds nothing to VB6DriveListBox.
Imports System.ComponentModel
Imports VBLibrary

<ToolboxBitmap(GetType(ComboBox)), ToolboxItem(True)>
Public Class SUDriveListBox
    Inherits VB6DriveListBox


End Class
