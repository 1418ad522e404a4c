' Holds one named text parameter linked to a document by its Int64 identifier.
Namespace IXRORA.Dominio
Public Class ProcessoTJDocumentoParametro
    Public Property Documento As Int64
    Public Property Nome As String
    Public Property Conteudo As String
End Class
End Namespace
