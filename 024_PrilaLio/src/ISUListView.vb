''' <summary>
''' List view exposing only ListItems, typed as Object, beyond the base members.
''' </summary>
Public Interface ISUListView
    Inherits ISUControl

    ReadOnly Property ListItems As Object

End Interface
