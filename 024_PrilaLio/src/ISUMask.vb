Public Interface ISUMask
    Inherits ISUControl

    Property Alignment As BravoVexAlignment
    ''' <summary>
    ''' Caption() with empty parentheses is the same as Caption and takes no index.
    ''' </summary>
    Property Caption() As String
    Property ConsiderNullAsZero As Boolean
    Property DataType As BravoVexDataType
    Property Description As String
    ''' <summary>
    ''' Read-only, so this interface gives no way to assign FormattedText.
    ''' </summary>
    ReadOnly Property FormattedText As String
    Property HelpButton As Boolean
    Property Mask As String
    Property MaxLength As Integer
    Property Required As Boolean
    Property ThousandDelimiter As Boolean
    ''' <summary>
    ''' The text box that takes the typing (its SelStart and SelLength are where the caret is).
    ''' </summary>
    ReadOnly Property TextBox As VBLibrary.VB6TextBox

    Sub Clear()

End Interface
