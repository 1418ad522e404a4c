Namespace IXRORA.Dominio
''' <summary>
''' Role of a person in a process (table TipoPessoa: inTipoPessoa, dsTipoPessoa).
''' </summary>
Public Class TipoPessoa
    Public Property Codigo As Integer
    Public Property Descricao As String
End Class
End Namespace
