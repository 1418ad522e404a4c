' Response body: Resposta holds the returned messages, a challenge, a protocol and a timestamp,
' all as strings.
Imports System.Xml.Serialization
Namespace IXRORA.Dominio
<XmlType(AnonymousType:=True)> _
Public Class MessageBody
    Public Property Resposta As Resposta
End Class

<XmlType(AnonymousType:=True)> _
Public Class Resposta
    ''' <summary>
    ''' Each repeated Mensagem element becomes one array item, with no wrapping element around them.
    ''' </summary>
    <XmlElement("Mensagem")>
    Property Mensagens As Mensagem()
    Property Desafio As String
    Public Property Protocolo As String
    Public Property DataHora As String
End Class

End Namespace
