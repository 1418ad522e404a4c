''' <summary>
''' The documents the PC keeps as bytes (the court's documents, the attachments), put on disk for the
''' program that shows them.
''' </summary>
Module modPCWORD

    ''' <summary>
    ''' Writes the document's bytes into parArquivo, replacing what it held, so that the caller can open
    ''' it (funChamaAplicativoAssociado or the report viewer). The path may be written with Windows
    ''' separators, like the rest of the program's paths. False when the document has no content or the
    ''' file cannot be written.
    ''' </summary>
    Public Function funExibeArquivo(ByVal parArquivo As String, ByVal parConteudo As Byte()) As Boolean
        If parConteudo Is Nothing OrElse parConteudo.Length = 0 Then Return False
        If System.IO.Path.DirectorySeparatorChar <> "\"c Then parArquivo = parArquivo.Replace("\"c, System.IO.Path.DirectorySeparatorChar)
        Try
            System.IO.File.WriteAllBytes(parArquivo, parConteudo)
            Return True
        Catch ex As System.IO.IOException
            Return False
        Catch ex As UnauthorizedAccessException
            Return False
        End Try
    End Function

End Module
