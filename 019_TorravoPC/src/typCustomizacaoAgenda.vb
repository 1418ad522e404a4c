''' <summary>
''' Holds an Integer person code, with nmPessoa and inManutencao both held as strings.
''' </summary>
Friend Structure typCustomizacaoAgenda
    Dim cdPessoa As Integer
    Dim nmPessoa As String
    Dim inManutencao As String
End Structure
