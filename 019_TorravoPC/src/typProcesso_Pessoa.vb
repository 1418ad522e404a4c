''' <summary>
''' nrCpfCnpj is a Double, so leading zeros are lost; dtNascimento and inPrincipal are strings.
''' </summary>
Friend Structure typProcesso_Pessoa
    Dim cdPessoa As Integer
    Dim nmPessoa As String
    Dim inTipoPessoa As Short
    Dim dsTipoPessoa As String
    Dim inPrincipal As String
    Dim nrCpfCnpj As Double
    Dim dtNascimento As String
    Dim dsEmail As String
    Dim BloqueiaEdicao As Boolean
End Structure
