''' <summary>
''' Adds only Caption to the base control contract.
''' </summary>
Public Interface ISULabel
    Inherits ISUControl

    Property Caption As String
    ''' <summary>
    ''' Position and size in twips, as VB6 gives them.
    ''' </summary>
    Property Top As Single
    Property Height As Single

End Interface
