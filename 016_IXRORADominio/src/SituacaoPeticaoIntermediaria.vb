Namespace IXRORA.Dominio
''' <summary>
''' Status of a petição intermediária (SAJ_PetIntermediaria.cdStatus): 1 waiting, 2 sent, 3 rejected, 4 discarded.
''' </summary>
Public Enum SituacaoPeticaoIntermediaria
    Peticionada = 2
    Inconsistente = 3
End Enum

''' <summary>
''' The sent status of SAJ_PetIntermediaria.cdStatus, as the SAJ integration names it.
''' </summary>
Public Enum StatusPeticao
    PeticaoEnviadaTgalnovio = 2
End Enum

''' <summary>
''' The discarded status of SAJ_PetIntermediaria.cdStatus, as the TJ integration names it.
''' </summary>
Public Enum Status
    Arquivado = 4
End Enum

''' <summary>
''' Code of the first Mensagem of the court's answer: 0 is success.
''' </summary>
Public Enum StatusRespostaTJ
    Sucesso = 0
End Enum
End Namespace
