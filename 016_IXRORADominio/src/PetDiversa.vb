' Serialization root that XmlSerializer names Message, with no namespace, and that holds an id and
' a body.
Namespace IXRORA.Dominio
<System.Xml.Serialization.XmlRoot("Message", Namespace:="", IsNullable:=False)>
Public Class PetDiversa
    Public Property MessageId() As MessageId

    Public Property MessageBody() As MessageBodyPetInter

End Class
End Namespace
