Namespace IXRORA.Dominio
''' <summary>
''' Kind of act of an Andamento (inTipoAto): 5 is the electronic initial petition, 6 an intermediate one.
''' </summary>
Public Enum TipoAto
    PeticaoInicial = 5
    PeticaoIntermediaria = 6
End Enum
End Namespace
