' Plain record for an intermediate petition: code, process document, sending, status, type,
' protocol and an optional protocol date. It has no XML attributes.
Imports System.Xml.Serialization

Namespace IXRORA.Dominio
Public Class SAJPeticaoIntermediaria
    Public Property Codigo As Long
    Public Property DocumentoProcesso As DocumentoProcesso
    Public Property Envio As Envio
    Public Property Status As Int16
    Public Property TipoDiversa As SAJTipoDiversa
    Public Property Protocolo As String
    Public Property DataProtocolo As Nullable(Of DateTime)
End Class
End Namespace
