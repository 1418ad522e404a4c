''' <summary>
''' Plain value record; dtDocumento is kept as a string, not a Date.
''' </summary>
Friend Structure typConsSeqDocumentos
    Public nrSequencia As Integer
    Public cdArquivo As Short
    Public dsArquivo As String
    Public dsExtensao As String
    Public dsDocumento As String
    Public dtDocumento As String
End Structure
