''' <summary>
''' Links an Integer cdProcesso to a Short error code and a message.
''' </summary>
Friend Structure typSAJErros
    Dim cdProcesso As Integer
    Dim cdErro As Short
    Dim dsMensagem As String
End Structure
