' A court body with its instância, contact data and the SAJ foro it maps to.
Namespace IXRORA.Dominio
Public Class Orgao
    Public Property Codigo As Integer
    Public Property Descricao As String
    Public Property Instancia As Short
    Public Property Email As String
    Public Property HomePage As String
    Public Property ForoSAJ As SAJForo
End Class
End Namespace
