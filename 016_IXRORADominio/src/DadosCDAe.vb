' One DadosCDAe serializes as a Versao item under CertidaoDividaAtivaXML: Numero as attribute,
' then address, Pessoa list and Lancamento list.
Imports System.Xml.Serialization

Namespace IXRORA.Dominio
Public Class DadosCDAe
    <XmlAttribute> Public Property Numero As String
    Public Property DataAtualizacao As DateTime
    Public Property AnoProcesso As Short
    Public Property NumeroProcesso As Integer

    Public Property EnderecoCadastro As EnderecoCDAe

    <XmlArrayItem("Pessoa")>
    Public Property PartePassiva As List(Of PessoaCDAe)

    <XmlArrayItem("Lancamento")>
    Public Property Lancamentos As List(Of LancamentoCDAe)

End Class
End Namespace
