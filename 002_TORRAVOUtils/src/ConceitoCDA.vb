''' <summary>
''' Chooses between the old and new CDA concept, and the generation source.
''' </summary>
Public Enum ConceitoCDA
    Antigo = 1
    Novo = 2
End Enum

Public Enum TipoGeracaoCDA
    Cadastro = 0
    AutoInfracao = 1
End Enum
