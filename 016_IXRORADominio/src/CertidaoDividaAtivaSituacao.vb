Namespace IXRORA.Dominio
''' <summary>
''' SituacaoCDAAR reuses the Normal and Cancelada values, so renumbering them here changes it too.
''' </summary>
Public Enum CertidaoDividaAtivaSituacao
    ''' <summary>
    ''' Situação Normal.
    ''' </summary>
    Normal = 0
    ''' <summary>
    ''' Situação Cancelda.
    ''' </summary>
    Cancelada = 1
    ''' <summary>
    ''' Situação Ajuizada.
    ''' </summary>
    Ajuizada = 2
    ''' <summary>
    ''' Situação Quitada.
    ''' </summary>
    Quitada = 3
    ''' <summary>
    ''' Situação Suspensa.
    ''' </summary>
    Suspensa = 4
    SemInformacao = Normal
    Ativa = Normal
    Ajuizado = Ajuizada
    VigenteEmExecucao = Ajuizada
    Suspenso = Suspensa
End Enum
End Namespace
