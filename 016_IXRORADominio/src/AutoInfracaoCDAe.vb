' Plain record nested in LancamentoCDAe's AutosInfracao list. With no XML attributes,
' XmlSerializer writes each property as a child element.
Namespace IXRORA.Dominio
Public Class AutoInfracaoCDAe

    Property Secretaria As Short
    Property Departamento As Short

    ''' <summary>
    ''' The notice is keyed by year, number and sequence.
    ''' </summary>
    Property AnoAutoInfracao As Short
    Property NumeroAutoInfracao As Integer
    Property SequenciaAutoInfracao As Short

    Property AnoProcesso As Short
    Property MesProcesso As Short
    Property NumProcesso As Integer

    Property CodigoInfracao As Short
    Property DescricaoInfracao As String
    Property LeiInfringida As String
    Property Penalidade As String


End Class
End Namespace
