' Ties one step to its Processo and Fase, numbered by Sequencia, with the step's optional dates,
' deadline, filing and publication data.
Namespace IXRORA.Dominio
''' <summary>
''' A step in the course of a process (table Andamento).
''' </summary>
Public Class Andamento
    Public Property Processo As Processo
    Public Property Sequencia As Integer
    Public Property Fase As Fase
    ''' <summary>
    ''' The dates, Prazo, Maco, TipoArquivamento, FolhaDiarioOficial and TipoAto are nullable:
    ''' Nothing where the step has no such value.
    ''' </summary>
    Public Property DataInicio As Date?
    Public Property DataTermino As Date?
    Public Property DestinoRemessa As String
    Public Property Prazo As Short?
    Public Property Descricao As String
    Public Property Maco As Integer?
    Public Property TipoArquivamento As Char?
    Public Property Observacao As String
    Public Property SetorServentia As String
    Public Property DataPublicacao As Date?
    Public Property FolhaDiarioOficial As Double?
    Public Property DataAtoJuiz As Date?
    Public Property TipoAto As TipoAto?
    Public Property DataUltimoMovimento As Date?
End Class
End Namespace
