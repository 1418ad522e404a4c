' Plain data holder pairing query and field numbers with the field's name, user-facing description
' and type code.
Namespace IXRORA.Dominio
Public Class FD_FormataCampoQuery

    Public Property NumeroQuery As Int16
    Public Property NumeroCampo As Int16
    Public Property NomeCampo As String
    Public Property DescricaoCampoUsuario As String
    Public Property TipoCampo As Int16
End Class
End Namespace
