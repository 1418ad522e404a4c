Namespace IXRORA.Dominio
''' <summary>
''' An event in the life of a certidão (table OcorrenciaCertidao), sent back to the AR.
''' </summary>
Public Class OcorrenciaCertidao
    Public Property Codigo As Short
    Public Property DataInclusao As Date
    Public Property AnoCertidao As Short
    Public Property NumeroCertidao As Integer
    Public Property AnoDistribuicao As Short?
    Public Property CodigoProcesso As Integer?
    Public Property Data As Date?
    Public Property NumeroDistribuicao As String
    Public Property Descricao As String
    Public Property Movimento As Char
End Class
End Namespace
