''' <summary>
''' The ICP-Brasil data of a certificate, filled by ICPBrasilPropriedades from the other-name
''' entries of its subject alternative name (CertificateHelper.GetCertificateData).
''' </summary>
Public Class DadosCertificado
    Public Property Titular As DadosTitular
    Public Property Eleitor As DadosEleitor
    Public Property CodigoInss As String
    Public Property Responsavel As String
    Public Property Cnpj As String
    Public Property Nome As String
End Class

Public Class DadosTitular
    Public Property DataNascimento As Date?
    Public Property Cpf As String
    Public Property Nis As String
    Public Property Rg As String
    Public Property OrgaoExpedidorRg As String
End Class

Public Class DadosEleitor
    Public Property NumeroTituloEleitor As String
    Public Property Zona As String
    Public Property Secao As String
    Public Property Municipio As String
End Class
