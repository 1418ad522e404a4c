''' <summary>
''' A person's code, CPF or CNPJ and name, nothing more.
''' </summary>
Public Class DTOPessoa
    Public Property Codigo As Integer
    Public Property CpfCnpj As String
    Public Property Nome As String
End Class
