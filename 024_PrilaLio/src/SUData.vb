' A toolbox data control that adds nothing to VB6Data.
Imports System.ComponentModel
Imports VBLibrary

<ToolboxBitmap(GetType(BindingNavigator)), ToolboxItem(True)>
Public Class SUData
    Inherits VB6Data


End Class
