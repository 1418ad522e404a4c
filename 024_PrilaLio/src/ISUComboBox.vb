''' <summary>
''' Combo box members in VB6 form: List text and ItemData per index, a ListIndex selection, and
''' AddItem whose index defaults to -1.
''' </summary>
Public Interface ISUComboBox
    Inherits ISUControl

    Default Property ItemData(index As Integer) As Integer
    Property List(index As Integer) As String
    ReadOnly Property ListCount As Integer
    Property ListIndex As Integer
    ReadOnly Property NewIndex As Integer

    Sub AddItem(ByVal item As String, Optional ByVal index As Integer = -1)
    Sub Clear()
    Sub RemoveItem(ByVal index As Integer)

End Interface
