''' <summary>
''' Single-member enumeration: Exemplo is its only named value and its default.
''' </summary>
Public Enum TipoServicoIntegracao
    Exemplo
End Enum
