''' <summary>
''' What the processes generated in a batch from certidões get: área, tipo de ação, assunto, órgão, natureza,
''' procedure, grouping, the minimum value of the causa and the persons added to each.
''' </summary>
Public Class DTOGeracaoProcesso
    Public Property Area As Integer
    Public Property TipoAcao As Integer
    Public Property Assunto As Integer
    Public Property Orgao As Integer
    Public Property Natureza As NaturezaProcesso
    Public Property TipoProcedimento As TipoProcedimentoProcesso
    Public Property TipoAgrupamento As TipoAgrupamento
    Public Property Observacoes As String
    Public Property ValorMinimo As Double
    Public Property Pessoas As List(Of DTOPessoaProcesso)
End Class
