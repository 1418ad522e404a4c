' Holds one process row with its linked records as object references (assunto, vara, envio, fase,
' sigilo, origin process, certidões, people). From those references it derives whether each link
' is informed, and the codes of área, tipo de ação and órgão. The Informado properties walk each
' chain from the process down and stop at the first missing object. The code properties test them
' before dereferencing, so callers can read Area, TipoAcao or Orgao on a partly filled process
' without checking for Nothing.
Namespace IXRORA.Dominio
''' <summary>
''' Processo (table Processo) as the Visual Basic services and controllers read and write it. Área and tipo de ação are
''' held in Assunto.TipoAcao and órgão in Vara.Orgao; Area, TipoAcao and Orgao give their codes, 0 when not informed.
''' </summary>
Public Class Processo
    Inherits EntidadeBase

    Public Property Codigo As Integer
    Public Property CodigoProcessoSP As Integer?
    Public Property AnoExercicio As Short?
    Public Property NumeroDistribuicao As String
    Public Property DataDistribuicao As Date?
    Public Property DataInclusao As Date?
    Public Property DataAtualizacao As Date?
    Public Property Natureza As NaturezaProcesso?
    Public Property Situacao As SituacaoProcesso
    Public Property TipoProcedimento As TipoProcedimentoProcesso
    Public Property Assunto As Assunto
    Public Property Vara As Vara
    Public Property Envio As Envio
    Public Property Fase As Fase
    Public Property NivelSigilo As NivelSigilo
    Public Property ProcessoOrigem As Processo
    Public Property NumeroFolhas As Integer?
    Public Property NumeroVolumes As Integer?
    Public Property NumeroPasta As String
    Public Property NumeroSequenciaPasta As Double?  ' nrSeqPasta is a float column
    Public Property TipoPrefixoPasta As Integer?
    Public Property Observacoes As String
    Public Property UF As String
    Public Property ValorCausa As Decimal
    Public Property ValorSucumbenciaCalculado As Decimal
    Public Property ValorSucumbenciaRecebido As Decimal
    Public Property ValorEstimado As Double?
    Public Property ValorPedidoCausa As Double?
    Public Property Prioridade As PrioridadeProcesso?
    Public Property ProbabilidadePerda As ProbabilidadePerdaProcesso?
    Public Property RejeitadoTJ As Boolean
    Public Property RejeitadoGeracao As String
    Public Property CodigoJulgamento As Short?
    Public Property RetornoTJ As Integer?
    Public Property Certidoes As List(Of CertidaoDividaAtiva)
    Public Property PessoasProcesso As List(Of PessoaProcesso)

    ''' <summary>
    ''' TipoProcedimento as the number stored in inTipoProcedimento.
    ''' </summary>
    Public ReadOnly Property TipoProcesso As Integer
        Get
            ' CInt yields the enum's underlying number as it stands; a value outside the defined
            ' members is returned unchanged rather than rejected.
            Return CInt(TipoProcedimento)
        End Get
    End Property

    Public ReadOnly Property AssuntoInformado As Boolean
        Get
            ' A link counts as informed only when the object exists and its code is positive, so
            ' an Assunto with Codigo 0 reads the same as no Assunto. The other Informado
            ' properties apply the same test to their own link, using Identificador for the
            ' sigilo.
            Return Assunto IsNot Nothing AndAlso Assunto.Codigo > 0
        End Get
    End Property

    Public ReadOnly Property TipoAcaoInformado As Boolean
        Get
            Return Assunto IsNot Nothing AndAlso Assunto.TipoAcao IsNot Nothing AndAlso Assunto.TipoAcao.Codigo > 0
        End Get
    End Property

    Public ReadOnly Property AreaInformada As Boolean
        Get
            ' AndAlso short-circuits at each step of Assunto, TipoAcao and Area, so an Assunto
            ' without a TipoAcao gives False rather than a NullReferenceException.
            Return Assunto IsNot Nothing AndAlso Assunto.TipoAcao IsNot Nothing AndAlso
                   Assunto.TipoAcao.Area IsNot Nothing AndAlso Assunto.TipoAcao.Area.Codigo > 0
        End Get
    End Property

    Public ReadOnly Property VaraInformada As Boolean
        Get
            Return Vara IsNot Nothing AndAlso Vara.Codigo > 0
        End Get
    End Property

    Public ReadOnly Property OrgaoInformado As Boolean
        Get
            Return Vara IsNot Nothing AndAlso Vara.Orgao IsNot Nothing AndAlso Vara.Orgao.Codigo > 0
        End Get
    End Property

    Public ReadOnly Property EnvioInformado As Boolean
        Get
            Return Envio IsNot Nothing AndAlso Envio.Codigo > 0
        End Get
    End Property

    ''' <summary>
    ''' A nível de sigilo 0 is "not informed", as the screens write it.
    ''' </summary>
    Public ReadOnly Property NivelSigiloInformado As Boolean
        Get
            Return NivelSigilo IsNot Nothing AndAlso NivelSigilo.Identificador > 0
        End Get
    End Property

    Public ReadOnly Property ProcessoOrigemInformado As Boolean
        Get
            ' Only the origin's own Codigo is tested; the links of the origin process are not
            ' examined.
            Return ProcessoOrigem IsNot Nothing AndAlso ProcessoOrigem.Codigo > 0
        End Get
    End Property

    Public ReadOnly Property Area As Integer
        Get
            ' Example: with Assunto.TipoAcao.Area.Codigo = 3 this gives 3; with Assunto.TipoAcao
            ' Nothing, AreaInformada is False and 0 comes back without the chain being read.
            Return If(AreaInformada, Assunto.TipoAcao.Area.Codigo, 0)
        End Get
    End Property

    Public ReadOnly Property TipoAcao As Integer
        Get
            ' TipoAcao.Codigo is a Short, widened here to Integer; 0 stands for not informed, as
            ' with Area and Orgao.
            Return If(TipoAcaoInformado, Assunto.TipoAcao.Codigo, 0)
        End Get
    End Property

    Public ReadOnly Property Orgao As Integer
        Get
            Return If(OrgaoInformado, Vara.Orgao.Codigo, 0)
        End Get
    End Property

End Class
End Namespace
