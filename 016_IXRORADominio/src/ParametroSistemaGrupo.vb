Namespace IXRORA.Dominio
''' <summary>
''' Processo is 0, the default for any unassigned group value.
''' </summary>
Public Enum ParametroSistemaGrupo
    ''' <summary>
    ''' Parâmetros da geral do módulo de processo.
    ''' </summary>
    Processo = 0
    ''' <summary>
    ''' Parâmetros do módulo de integração AR.
    ''' </summary>
    IntegracaoAR = 1
End Enum
End Namespace
