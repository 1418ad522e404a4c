' Carries one process record as plain properties. Nature, procedure type, status, loss probability
' and priority are typed by enumerations from the imported IXRORA.Dominio namespace, and related
' certificates and people are held as lists of other DTOs. Nullable members mark optional values,
' and equality is decided by Codigo alone.
Imports IXRORA.Dominio

Public Class DTOProcesso
    Public Property ID As Integer
    Public Property Codigo As Integer
    Public Property CodigoProcessoSP As Integer
    Public Property UF As String
    Public Property NrDistribuicao As String
    Public Property CodigoProcessoOrigem As Integer
    Public Property Area As Integer
    Public Property TipoAcao As Integer
    Public Property Assunto As Integer
    Public Property Orgao As Integer
    Public Property Vara As Integer
    Public Property Natureza As NaturezaProcesso
    Public Property TipoProcedimento As TipoProcedimentoProcesso
    Public Property Situacao As SituacaoProcesso
    Public Property DataInclusao As Date
    ''' <summary>
    ''' Because this is nullable, an unset DataDistribuicao is Nothing, while the non-nullable
    ''' DataInclusao and DataAtualizacao fall back to Date's default value.
    ''' </summary>
    Public Property DataDistribuicao As Date?
    Public Property DataAtualizacao As Date
    Public Property NrFolhas As Integer
    Public Property NrVolumes As Integer
    Public Property PrefixoPasta As String
    Public Property NrSequenciaPasta As Integer
    Public Property NrPasta As String
    Public Property ValorCausa As Decimal
    Public Property ValorPedidoCausa As Decimal
    Public Property ValorSucumbenciaCalculado As Decimal
    Public Property ValorSucumbenciaRecebido As Decimal
    Public Property ValorCustas As Decimal
    Public Property ProbabilidadePerda As ProbabilidadePerdaProcesso?
    Public Property ValorEstimado As Decimal
    Public Property Prioridade As PrioridadeProcesso?
    Public Property NivelSigilo As Integer
    Public Property Observacao As String
    Public Property CodigoJulgamento As Integer
    Public Property TipoPrefixoPasta As Integer
    Public Property CodigoEnvio As Integer
    Public Property RejeitadoTJ As Boolean?
    Public Property NumeroOABProcurador As String
    Public Property NomeProcurador As String
    ''' <summary>
    ''' Neither list is created by this class, so both stay Nothing until a caller assigns them.
    ''' </summary>
    Public Property Certidoes As IList(Of DTOCertidaoDividaAtiva)
    Public Property Pessoas As IList(Of DTOPessoaProcesso)

    ''' <summary>
    ''' Two instances with Codigo 5 are equal even if their IDs differ. Nothing gives False, and an
    ''' argument of another type makes DirectCast throw InvalidCastException.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
        If obj Is Nothing Then Return False

        If DirectCast(obj, DTOProcesso).Codigo = Codigo Then Return True
        Return False
    End Function

End Class
