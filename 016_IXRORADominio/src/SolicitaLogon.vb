' Logon request written as root element Message, whose body is a plain string.
Imports System.Xml.Serialization

Namespace IXRORA.Dominio
<XmlRoot(ElementName:="Message", [Namespace]:="", IsNullable:=False)>
Public Class SolicitaLogon
    Public MessageId As MessageId
    Public MessageBody As String
End Class
End Namespace
