Namespace IXRORA.Dominio
''' <summary>
''' The priorities start at 1; 0 is Nenhuma, the value of a process without priority.
''' </summary>
Public Enum PrioridadeProcesso
    ''' <summary>
    ''' Prioridade de Processo para tramitação preferencial de acordo com a Lei 10.741/2003 Idoso acima de 60 anos.
    ''' </summary>
    Idoso = 1
    ''' <summary>
    ''' Prioridade de Processo para tramitação preferencial de acordo com a Lei Lei 12.403/2011, Reu Preso.
    ''' </summary>
    ReuPreso = 2
    ''' <summary>
    ''' Prioridade de Processo para tramitação preferencial de acordo com a Lei 10.048/2000, Decreto 5296/2004 Deficiente Físico.
    ''' </summary>
    DeficienteFisico = 3
    ''' <summary>
    ''' Prioridade de Processo para tramitação preferencial de acordo Antecipação de tutela, art. 273 CPC.
    ''' </summary>
    AntecipacaoTutela = 4
    Nenhuma = 0
End Enum
End Namespace
