''' <summary>
''' Adds only Caption to the base control contract.
''' </summary>
Public Interface ISULabel
    Inherits ISUControl

    Property Caption As String

End Interface
