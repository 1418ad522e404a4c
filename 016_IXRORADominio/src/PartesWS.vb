' Wraps a single ParteWS, so the serialized parties element holds at most one party.
Namespace IXRORA.Dominio
Public Class PartesWS

    Public Property Parte() As ParteWS

End Class
End Namespace
