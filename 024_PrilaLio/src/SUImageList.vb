' Toolbox-visible image list that adds only an ImageList toolbox icon to VB6ImageList.
Imports System.Drawing
Imports System.ComponentModel
Imports System.ComponentModel.Design

Imports VBLibrary

<ToolboxBitmap(GetType(System.Windows.Forms.ImageList))>
<ToolboxItem(True)>
Public Class SUImageList
    Inherits VB6ImageList


End Class
