''' <summary>
''' List box members in VB6 form: the combo box members plus Selected(index) per item. ItemData is
''' the default property, so lst(i) reads ItemData(i).
''' </summary>
Public Interface ISUListBox
    Inherits ISUControl

    Default Property ItemData(index As Integer) As Integer
    Property List(index As Integer) As String
    ReadOnly Property ListCount As Integer
    Property ListIndex As Integer
    ReadOnly Property NewIndex As Integer
    Property Selected(index As Integer) As Boolean

    Sub AddItem(ByVal item As String, Optional ByVal index As Integer = -1)
    Sub Clear()
    Sub RemoveItem(ByVal index As Integer)

End Interface
