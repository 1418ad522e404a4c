''' <summary>
''' Base members (Enabled, Name, Tag, Text, Visible) that the other control interfaces inherit.
''' </summary>
Public Interface ISUControl
    Property Enabled As Boolean
    Property Name As String
    Property Tag As String
    Property Text As String
    Property Visible As Boolean
End Interface
