' Describes one document, and XmlSerializer writes both properties as attributes rather than child
' elements.
Namespace IXRORA.Dominio
Public Class Documento

    <System.Xml.Serialization.XmlAttribute()>
    Public Property Tipo As Integer

    <System.Xml.Serialization.XmlAttribute>
    Public Property Nome As String

End Class
End Namespace
