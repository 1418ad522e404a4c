' Message header used by the logon and filing messages, made of public fields.
Imports System.Xml.Serialization

Namespace IXRORA.Dominio
<XmlType(AnonymousType:=True)> _
Public Class MessageId
    Public ServiceId As String
    Public Version As String
    Public MsgDesc As String
    Public Code As String
    Public FromAddress As String
    Public ToAddress As String
    ''' <summary>
    ''' Written as an xsd:date element named Date, so the time of day is not included.
    ''' </summary>
    <XmlElement(DataType:="date", ElementName:="Date")> _
    Public DateTime As Date
    <XmlText()>
    Public Text As String()
End Class

End Namespace
