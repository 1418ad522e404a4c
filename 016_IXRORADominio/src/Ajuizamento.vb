' Filing message written as root element Message with no namespace, holding a MessageId header and
' one ProcessoWS.
Imports System.Xml.Serialization

Namespace IXRORA.Dominio
<XmlRoot(ElementName:="Message", [Namespace]:="", IsNullable:=False)>
Public Class Ajuizamento
    Public Property MessageId As MessageId
    Public Property MessageBody As MessageBodyPetIni
End Class

Public Class MessageBodyPetIni
    Public Property Processo As ProcessoWS
End Class
End Namespace
