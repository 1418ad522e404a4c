''' <summary>
''' Result of importing one petition: year, number, distribution data, and an Excecao message
''' flagged by HasException.
''' </summary>
Public Class DTORetornoImportacaoPeticao
    Public Property Ano As Short
    Public Property Numero As Integer
    Public Property NumeroDistribuicao As String
    Public Property DataDistribuicao As Date
    Public Property Excecao As String
    Public Property HasException As Boolean
End Class
