''' <summary>
''' Pairs a settable validation status string with a Boolean IsValid check.
''' </summary>
Public Interface IVerifiable
    Property ValidationStatus As String

    Function IsValid() As Boolean
End Interface
