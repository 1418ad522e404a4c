Namespace IXRORA.Dominio
''' <summary>
''' A person's login at the TJ (table TJE_Manifestante); Senha is stored encrypted.
''' </summary>
Public Class TJEManifestante
    Public Property Codigo As Integer
    Public Property Pessoa As Pessoa
    Public Property Identificador As String
    Public Property Senha As String
End Class
End Namespace
