''' <summary>
''' Integer code enumerations that classify cases and debt certificates and set grouping options.
''' Several members are aliases that share another member's value.
''' </summary>
Public Enum NaturezaProcesso As Integer
    Administrativo = 0
    Judicial = 1
End Enum

Public Enum PrioridadeProcesso As Integer
    ReuPreso = 0
    AntecipacaoTutela = 1
    Normal = -1
End Enum

Public Enum ProbabilidadePerdaProcesso As Integer
    Provavel = 0
    Possivel = 1
    Remota = 2
    NaoConfigurado = -1
End Enum

Public Enum SituacaoCertidaoDividaAtiva As Integer
    Normal = 0
    Cancelada = 1
    Ajuizada = 2
    Baixada = 3
    ''' <summary>
    ''' Quitada is an alias for 3, so a stored 3 compares equal to both Baixada and Quitada, and
    ''' converting it to text may yield either name.
    ''' </summary>
    Quitada = Baixada
End Enum

Public Enum SituacaoProcesso As Integer
    Ativo = 0
    Baixado = 1
End Enum

Public Enum TipoAgrupamento As Integer
    SemAgrupamento = 0
    PorPessoa = 1
    PorPessoaECadastro = 2
    ''' <summary>
    ''' These names alias 0, 1 and 2, so the old and new names are interchangeable.
    ''' </summary>
    NaoAgrupa = SemAgrupamento
    AgrupaCertidoesPessoa = PorPessoa
    AgrupaCertidoesMesmoCadastroOuPessoa = PorPessoaECadastro
End Enum

Public Enum TipoProcedimentoProcesso As Integer
    Cautelar = 0
    Especial = 1
    Ordinario = 2
    RitoSumario = 3
    Sumario = RitoSumario
    Juizado = 4
End Enum
