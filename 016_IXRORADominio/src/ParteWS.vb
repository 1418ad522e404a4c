' Describes one party, and XmlSerializer writes its type and name as attributes of the element.
Namespace IXRORA.Dominio
Public Class ParteWS

    <System.Xml.Serialization.XmlAttribute>
    Public Property Tipo() As String

    <System.Xml.Serialization.XmlAttribute>
    Public Property Nome() As String

End Class
End Namespace
