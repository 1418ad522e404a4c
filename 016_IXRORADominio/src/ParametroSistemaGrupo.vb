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
    Geral = Processo
    ProcessoInicial = Processo
    TarefaAgendada = Processo
    Integracao = IntegracaoAR
    GRUPO_ARRECADACAO = IntegracaoAR
End Enum
End Namespace
