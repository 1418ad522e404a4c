''' <summary>
''' Ranges of year, number, distribution number and date of the petitions asked from the AR.
''' </summary>
Public Class DTOFiltroImportacaoProcesso
    Public Property AnoProcessoInicial As Short
    Public Property AnoProcessoFinal As Short
    Public Property NumeroProcessoInicial As Integer
    Public Property NumeroProcessoFinal As Integer
    Public Property NumeroDistribuicaoInicial As String
    Public Property NumeroDistribuicaoFinal As String
    Public Property DataDistribuicaoInicial As Date
    Public Property DataDistribuicaoFinal As Date
End Class
