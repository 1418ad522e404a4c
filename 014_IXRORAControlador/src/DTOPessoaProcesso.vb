''' <summary>
''' Carries one person linked to a process, with type code and description, Principal and IsCliente
''' flags, and identity data; DataNascimento is stored as text.
''' </summary>
Public Class DTOPessoaProcesso
    Public Property Codigo As Integer

    Public Property Nome As String

    Public Property CodigoTipoPessoa As Short

    Public Property DescricaoTipoPessoa As String

    Public Property Principal As Boolean

    Public Property CpfCnpj As String

    Public Property DataNascimento As String

    Public Property Email As String

    Public Property IsCliente As Boolean
End Class
