Public Interface ISURichTextBox
    Inherits ISUControl

    ''' <summary>
    ''' Exposes the same control's content as both an Html string and an Rtf string.
    ''' </summary>
    Property Html As String
    Property Rtf As String
    Property SelBold As Boolean
    Property SelLength As Integer
    Property SelStart As Integer
    Property SelText As String
    Property SelUnderline As Boolean
    ''' <summary>
    ''' Position and size in twips, as VB6 gives them.
    ''' </summary>
    Property Top As Single
    Property Height As Single
    Property BorderStyle As VBLibrary.RichTextLib.BorderStyleConstants
    ReadOnly Property Font As System.Drawing.Font

    Sub AppendText(ByVal text As String)

End Interface
