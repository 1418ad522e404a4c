' Logon confirmation message written as root element Message with no namespace, holding a
' MessageId header and a body with the signed challenge.
Imports System.Xml.Serialization

Namespace IXRORA.Dominio
<XmlType(AnonymousType:=True)>
<XmlRootAttribute("Message", [Namespace]:="", IsNullable:=False)>
Public Class ConfirmaLogon

    Public Property MessageId() As MessageId

    Public Property MessageBody() As ConfirmaLogonBody
End Class

<XmlType(AnonymousType:=True)>
Public Class ConfirmaLogonBody

    Public Property DesafioAssinado() As String

End Class

End Namespace
