Public Interface ISUTreeView
    Inherits ISUControl

    Property CheckBoxes As Boolean
    ''' <summary>
    ''' Nodes and SelectedItem are typed Object, so callers cast before use.
    ''' </summary>
    ReadOnly Property Nodes As Object
    Property SelectedItem As Object

End Interface
