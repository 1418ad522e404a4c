' Pairs a TJ competência code with its name, with no behaviour.
Namespace IXRORA.Dominio
Public Class TJECompetencia
    Public Property Codigo As Integer
    Public Property Nome As String
End Class
End Namespace
