''' <summary>
''' Lets a container say whether a given control is one of its constituents.
''' </summary>
Public Interface IVB6CanContainControls

    Function IsConstituentControl(ctrl As Object) As Boolean

End Interface
