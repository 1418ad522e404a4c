''' <summary>
''' IVB6Component has a read-only Index and Parent and a settable Name; IVB6Control adds a settable
''' Container.
''' </summary>
Public Interface IVB6Component
    ReadOnly Property Index() As Short
    Property Name() As String
    ReadOnly Property Parent() As Object
End Interface

Public Interface IVB6Control
    Inherits IVB6Component

    Property Container() As Object
End Interface
