''' <summary>
''' Gives a component a settable name and a link to its owning component container.
''' </summary>
Public Interface IVB6HasParentForm
    Property Name6() As String
    Property ParentForm() As IVB6ComponentContainer
End Interface
