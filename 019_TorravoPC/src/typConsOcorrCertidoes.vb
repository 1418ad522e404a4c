''' <summary>
''' A row of certificate occurrences: file number, generation date, count, update date.
''' </summary>
Friend Structure typConsOcorrCertidoes
    Dim nrArquivo As String
    Dim dtGeracao As String
    Dim QtOcorrencia As Integer
    Dim DtAtualizacao As String
End Structure
