''' <summary>
''' Holds an Integer code, two strings and a Short selection flag rather than a Boolean.
''' </summary>
Friend Structure typProcessoReenvio
    Dim cdProcesso As Integer
    Dim dsAssunto As String
    Dim nmReu As String
    Dim inSelecionado As Short
End Structure
