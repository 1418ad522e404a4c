Imports System.Xml.Serialization

Namespace IXRORA.Dominio
''' <summary>
''' The court's answer (root Message) to logon and petitions; XML_RETORNO keeps the answer's text and is not part of
''' the XML.
''' </summary>
<XmlType(AnonymousType:=True)>
<XmlRoot("Message", [Namespace]:="", IsNullable:=False)>
Public Class Message
    Public Property MessageId As MessageId
    Public Property MessageBody As MessageBody
    <XmlIgnore>
    Public Property XML_RETORNO As String
End Class

<XmlType(AnonymousType:=True)>
Public Class Mensagem
    Public Property Codigo As Integer
    Public Property Descricao As String
End Class
End Namespace
