' Plain annotation record: XmlSerializer writes ID as an XML attribute and every other public
' property as a child element.
Imports System.Xml.Serialization

Namespace IXRORA.Dominio
Public Class AnotacaoCDAe

    <XmlAttribute> Public Property ID As Integer

    Property VersaoInclusao As Integer
    Property VersaoExclusao As Integer

    Property DataAnotacao As DateTime

    Property AnoProcesso As Short
    Property NumeroProcesso As String

    Property UsuarioAnotacao As String
    Property DescricaoAnotacao As String
End Class
End Namespace
