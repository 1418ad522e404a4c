' Holds a code, a description, an Orgao reference, an email and a separate CodigoServentiaTJ.
Namespace IXRORA.Dominio
Public Class Vara
    Property Codigo As Integer
    Property Descricao As String
    Property Orgao As Orgao
    Property Email As String
    Property CodigoServentiaTJ As Integer
End Class
End Namespace
