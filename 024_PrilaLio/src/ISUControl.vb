''' <summary>
''' Base contract inherited by every SU interface here, tree nodes included.
''' </summary>
Public Interface ISUControl
    Property Name As String
    Property Tag As String
    Property Visible As Boolean
End Interface
