Namespace IXRORA.Dominio
''' <summary>
''' A document attached to a process (table DocumentoProcesso), with its PDF bytes in Documento.
''' </summary>
Public Class DocumentoProcesso
    Public Property Processo As Processo
    Public Property Sequencia As Integer
    Public Property Descricao As String
    Public Property Data As Date
    Public Property Documento As Byte()
    Public Property TipoDocumento As TipoDocumento?
    Public Property TipoDocumentoSAJ As TipoDocumentoSAJ
    Public Property NivelSigilo As NivelSigilo
    Public Property CodigoPeticaoIntermediaria As Long?
End Class

''' <summary>
''' Document type of the court (table SAJ_TipoDocumento) with its CNJ code.
''' </summary>
Public Class TipoDocumentoSAJ
    Public Property Codigo As Integer
    Public Property CodigoCNJ As Short?
End Class
End Namespace
