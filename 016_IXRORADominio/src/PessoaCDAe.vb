' Holds a person's data for XML serialization: tipo, CPF/CNPJ, name or company name, address and
' complementary information entries.
Imports System.Xml.Serialization

Namespace IXRORA.Dominio
Public Class PessoaCDAe
    Public Property Tipo As String
    Public Property CpfCnpj As CpfCnpj
    Public Property NomeRazaoSocial As String
    Public Property Endereco As EnderecoCDAe
    ''' <summary>
    ''' Each item of this list serializes as an element named Informacao.
    ''' </summary>
    <XmlArrayItem("Informacao")>
    Public Property InformacoesComplementares As List(Of InformacaoComplementarCDAe)
End Class
End Namespace
