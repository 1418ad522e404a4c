' Code and description of a phase, as an Andamento refers to it.
Namespace IXRORA.Dominio
Public Class Fase
    Public Property Codigo As Short
    Public Property Descricao As String
End Class
End Namespace
