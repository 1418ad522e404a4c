' Carries the settings a batch generation applies to every process it builds: classification
' codes, natureza, procedure kind, grouping kind, notes, a minimum value, the SAJ flag and the
' people to attach.
Imports IXRORA.Dominio

Namespace IXRORA.Negocio
    ''' <summary>
    ''' What ProcessoServico.GerarProcessoEmLote gives every process it builds from the certidões.
    ''' </summary>
    Public Class DTOParametrosGeracaoProcesso
        Public Property Area As Integer
        Public Property TipoAcao As Integer
        Public Property Assunto As Integer
        Public Property Orgao As Integer
        Public Property Natureza As NaturezaProcesso
        Public Property TipoProcedimento As TipoProcedimentoProcesso
        Public Property TipoAgrupamento As TipoAgrupamento
        Public Property Observacoes As String
        Public Property ValorMinimo As Double
        Public Property IntegraSAJ As Boolean
        Public Property Pessoas As List(Of PessoaProcesso)
    End Class
End Namespace
