' Holds one postal address with its phones and email, linked to its Pessoa and Municipio.
Namespace IXRORA.Dominio
''' <summary>
''' Address of a person (table Endereco), one per TipoEndereco.
''' </summary>
Public Class Endereco
    Public Property Pessoa As Pessoa
    Public Property TipoEndereco As TipoEndereco
    Public Property Municipio As Municipio
    Public Property LocalExtra As String
    Public Property Logradouro As String
    Public Property NumeroImovel As String
    Public Property Complemento As String
    Public Property Bairro As String
    ''' <summary>
    ''' CEP is a nullable Integer, so leading zeros are not kept and a missing CEP is Nothing.
    ''' </summary>
    Public Property CEP As Integer?
    Public Property TelefoneResidencial As String
    Public Property TelefoneCelular As String
    Public Property TelefoneComercial As String
    Public Property Fax As String
    Public Property Email As String
End Class
End Namespace
