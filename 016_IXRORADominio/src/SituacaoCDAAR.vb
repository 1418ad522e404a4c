Namespace IXRORA.Dominio
''' <summary>
''' Normal (Ativa) and Cancelada equal CertidaoDividaAtivaSituacao values; the other members start at 1000
''' so they never collide with its codes.
''' </summary>
Public Enum SituacaoCDAAR
    ''' <summary>
    ''' Situação Normal.
    ''' </summary>
    Normal = CertidaoDividaAtivaSituacao.Normal
    ''' <summary>
    ''' Situação Cancelda.
    ''' </summary>
    Cancelada = CertidaoDividaAtivaSituacao.Cancelada
    Ativa = Normal
    ''' <summary>
    ''' Todas Situações.
    ''' </summary>
    Todas = 1000
    ''' <summary>
    ''' Situações Diferentes de Cancelada
    ''' </summary>
    NaoCancelada = 1001
    ''' <summary>
    ''' Situação Quitada.
    ''' </summary>
    Quitada = 1003
    ''' <summary>
    ''' Situação Suspensa.
    ''' </summary>
    Suspensa = 1005
    ''' <summary>
    ''' Situações Peticionada.
    ''' </summary>
    Peticionada = 1006
End Enum
End Namespace
