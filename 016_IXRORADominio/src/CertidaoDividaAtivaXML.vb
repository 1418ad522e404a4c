' Root of the serialized document: XmlSerializer writes a CDAe element with Id as attribute, then
' version data, annotations and cancellation.
Imports System.Xml.Serialization
Namespace IXRORA.Dominio
<Serializable, XmlRoot("CDAe")>
Public Class CertidaoDividaAtivaXML

    <XmlAttribute> Public Property Id As String
    Public Property DataGeracao As DateTime
    Public Property Ano As Short

    Public Property Numero As Integer
    Public Property Situacao As Short

    ''' <summary>
    ''' Written as a Dados wrapper holding one Versao element per item.
    ''' </summary>
    <XmlArrayItem("Versao")>
    Public Property Dados As List(Of DadosCDAe)

    <XmlArrayItem("Anotacao")>
    Public Property Anotacoes As List(Of AnotacaoCDAe)

    Public Property Cancelamento As CancelamentoCDAe

End Class
End Namespace
