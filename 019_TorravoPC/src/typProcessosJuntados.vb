''' <summary>
''' All eleven fields are Strings, including DtJuntada and cdProcesso, which typProcesso holds as an
''' Integer.
''' </summary>
Friend Structure typProcessosJuntados
    Dim nmTipoJuntada As String
    Dim DtJuntada As String
    Dim cdProcesso As String
    Dim naPessoa As String
    Dim nrDistribuicao As String
    Dim dsFase As String
    Dim dsArea As String
    Dim dsTipAcao As String
    Dim dsAssunto As String
    Dim nmAutor As String
    Dim nmReu As String
End Structure
