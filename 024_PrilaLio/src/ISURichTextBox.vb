Public Interface ISURichTextBox
    Inherits ISUControl

    ''' <summary>
    ''' Exposes the same control's content as both an Html string and an Rtf string.
    ''' </summary>
    Property Html As String
    Property Rtf As String

End Interface
