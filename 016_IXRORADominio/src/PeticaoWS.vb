' Petition data for XML output, where the process, court and petition name become attributes and
' Tipo becomes a child element.
Namespace IXRORA.Dominio
Public Class PeticaoWS

    ''' <summary>
    ''' Left out of serialization, so it never appears in the XML.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore>
    Public Property Codigo As Integer

    <System.Xml.Serialization.XmlAttribute>
    Public Property Processo() As String

    <System.Xml.Serialization.XmlAttribute>
    Public Property Foro() As Integer

    <System.Xml.Serialization.XmlAttribute>
    Public Property NomePeticao() As String

    Public Property Tipo() As Integer

End Class
End Namespace
