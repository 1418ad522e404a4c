''' <summary>
''' Tree node state: expanded, selected, image, index and key.
''' </summary>
Public Interface ISUTreeViewNode
    Inherits ISUControl

    Property Expanded As Boolean
    Property Image As Object
    Property Index As Integer
    Property Key As String
    Property Selected As Boolean

End Interface
