''' <summary>
''' Tree view with Nodes and SelectedItem as Object, drag support (Drag's action defaults to 1,
''' DragIcon, DropHighlight), and HitTest, which returns the VB6Node at a point.
''' </summary>
Public Interface ISUTreeView
    Inherits ISUControl

    Property CheckBoxes As Boolean
    Property DragIcon As System.Drawing.Image
    Property DropHighlight As VBLibrary.VB6Node
    ReadOnly Property hWnd As Integer
    ReadOnly Property Nodes As Object
    Property SelectedItem As Object

    Sub Drag(Optional ByVal action As Integer = 1)
    Function HitTest(ByVal x As Single, ByVal y As Single) As VBLibrary.VB6Node

End Interface
