' Carries one TJ process document with its number, secrecy level, types, description, timestamp,
' page and raw content bytes.
Namespace IXRORA.Dominio
Public Class ProcessoTJDocumento
    Public Property Numero As String
    Public Property Documento As Int64
    Public Property NivelSigilo As Int16
    Public Property TipoDocumentoLocal As Int16
    Public Property Descricao As String
    Public Property TipoDocumento As Int16
    Public Property DataHora As DateTime
    Public Property Conteudo() As Byte()
    Public Property Pagina As Int32
    ''' <summary>
    ''' Uses the same Int64 type as Documento, so it can hold another document's identifier.
    ''' </summary>
    Public Property DocumentoPai As Int64
End Class
End Namespace
