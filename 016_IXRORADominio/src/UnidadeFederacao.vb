' A federation unit as its abbreviation (Sigla) and name, nothing else.
Namespace IXRORA.Dominio
Public Class UnidadeFederacao
    Public Property Sigla As String
    Public Property Nome As String
End Class
End Namespace
