Namespace IXRORA.Dominio
''' <summary>
''' Ativo is 0, so an unassigned value reads as active.
''' </summary>
Public Enum SituacaoProcesso
    ''' <summary>
    ''' Processo Ativo.
    ''' </summary>
    Ativo = 0
    ''' <summary>
    ''' Processo Baixado.
    ''' </summary>
    Baixado = 1
    Ativa = Ativo
    BaixaManual = Baixado
End Enum
End Namespace
