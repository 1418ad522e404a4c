Namespace IXRORA.Dominio
''' <summary>
''' Provavel is 0, so any unassigned value defaults to it.
''' </summary>
Public Enum ProbabilidadePerdaProcesso
    ''' <summary>
    ''' Probabilidade Provável.
    ''' </summary>
    Provavel = 0
    ''' <summary>
    ''' Probabilidade Possivel.
    ''' </summary>
    Possivel = 1
    ''' <summary>
    ''' Probabilidade Remota.
    ''' </summary>
    Remota = 2
    Nenhuma = -1
End Enum
End Namespace
