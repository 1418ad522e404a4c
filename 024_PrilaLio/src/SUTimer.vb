' Timer component over VB6Timer whose only constructor forwards an IContainer to the base, so it
' cannot be built without one.
Imports System.Drawing
Imports System.ComponentModel
Imports System.ComponentModel.Design

Imports VBLibrary

<ToolboxBitmap(GetType(System.Windows.Forms.Timer))>
<ToolboxItem(True)>
Public Class SUTimer
    Inherits VB6Timer

    Public Sub New(ByVal container As IContainer)
        MyBase.New(container)
    End Sub

End Class
