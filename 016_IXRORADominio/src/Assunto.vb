' A subject with its TipoAcao and its matching SAJAssunto.
Namespace IXRORA.Dominio
Public Class Assunto
    Public Property Codigo As Short
    Public Property Descricao As String
    Public Property TipoAcao As TipoAcao
    Public Property AssuntoSAJ As SAJAssunto
End Class
End Namespace
