''' <summary>
''' A person of a process: code, name, type, principal flag, nrCpfCnpj as Double, birth date,
''' e-mail.
''' </summary>
Friend Structure typConsProcesso_Pessoa
    Dim cdPessoa As Integer
    Dim naPessoa As String
    Dim inTipoPessoa As String
    Dim inPrincipal As String
    Dim nrCpfCnpj As Double
    Dim dtNascimento As String
    Dim dsEmail As String
End Structure
