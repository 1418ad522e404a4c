''' <summary>
''' cdPetIntermediariaSAJ is a 64-bit Long while the other codes are Integer; inXMLEnvio and
''' inXMLRetorno are Booleans, and dtInclusao is text.
''' </summary>
Friend Structure typSAJProcesso
    Dim cdProcesso As Integer
    Dim cdEnvio As Integer
    Dim dtInclusao As String
    Dim nrPasta As String
    Dim nmReu As String
    Dim cdPetIntermediariaSAJ As Long
    Dim dsDocumento As String
    Dim dsFaseIntegracao As String
    Dim nrSequenciaDocumentoProcesso As Integer
    Dim inXMLEnvio As Boolean
    Dim inXMLRetorno As Boolean
End Structure
