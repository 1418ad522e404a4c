' An area's code and description with its SAJ competência.
Namespace IXRORA.Dominio
Public Class Area
    Public Property Codigo As Short
    Public Property Descricao As String
    Public Property CompetenciaSAJ As SAJCompetencia
End Class
End Namespace
