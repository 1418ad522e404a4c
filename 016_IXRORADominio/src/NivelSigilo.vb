Namespace IXRORA.Dominio
''' <summary>
''' Nível de sigilo (table NivelSigilo: idNivelSigilo) with the TJ level it stands for.
''' </summary>
Public Class NivelSigilo
    Public Property Identificador As Short
    Public Property NivelSigiloTJE As TJENivelSigilo
End Class

Public Class TJENivelSigilo
    Public Property Codigo As Short
End Class
End Namespace
