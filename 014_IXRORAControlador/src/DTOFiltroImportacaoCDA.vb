''' <summary>
''' Ranges of the certidões asked from the AR.
''' </summary>
Public Class DTOFiltroImportacaoCDA
    Public Property AnoInicial As Short
    Public Property AnoFinal As Short
    Public Property NumeroInicial As Integer
    Public Property NumeroFinal As Integer
    Public Property ValorMinimo As Decimal
    Public Property ValorMaximo As Decimal
    Public Property DataGeracaoInicial As Date
    Public Property DataGeracaoFinal As Date
End Class
