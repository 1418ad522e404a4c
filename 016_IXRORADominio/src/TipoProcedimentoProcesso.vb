Namespace IXRORA.Dominio
''' <summary>
''' Cautelar is 0, so a default-initialized value reads as Cautelar rather than no procedure.
''' </summary>
Public Enum TipoProcedimentoProcesso
    ''' <summary>
    ''' Procedimento Cautelar Art. 796 a 812 CPC.
    ''' </summary>
    Cautelar = 0

    ''' <summary>
    ''' Procedimento Especial art. 890 a 972 CPC.
    ''' </summary>
    Especial = 1

    ''' <summary>
    ''' Procedimento Ordinário art. 313 a 512 CPC.
    ''' </summary>
    Ordinario = 2

    ''' <summary>
    ''' Procedimento Rito Sumário art. 275 a 281 CPC.
    ''' </summary>
    RitoSumario = 3
End Enum
End Namespace
