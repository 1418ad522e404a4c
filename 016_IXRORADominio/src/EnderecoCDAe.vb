Namespace IXRORA.Dominio
''' <summary>
''' Address in the CDA XML (Endereco of a PartePassiva person, EnderecoCadastro of a version); each property is an
''' element of the same name.
''' </summary>
Public Class EnderecoCDAe
    Public Property Logradouro As String
    Public Property Numero As String
    Public Property Complemento As String
    Public Property Bairro As String
    Public Property Cep As String
    Public Property Municipio As String
    Public Property Uf As String
End Class
End Namespace
