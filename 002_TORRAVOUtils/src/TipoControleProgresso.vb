''' <summary>
''' Implicit values run from 0 to 3, so an unset value means SemBarraProgresso.
''' </summary>
Public Enum TipoControleProgresso
    SemBarraProgresso
    BarraProgressoIntermitente
    BarraProgressoContinua
    BarraProgressoBlocos
    ' Names used by the callers (018, 019) for the same four kinds: count and percentage,
    ' an endless bar, or the message alone.
    Percentual = BarraProgressoContinua
    BarraProgresso = BarraProgressoContinua
    BARRA_PROGRESSO = BarraProgressoContinua
    Tradicional = BarraProgressoContinua
    Animacao = BarraProgressoIntermitente
    Infinito = BarraProgressoIntermitente
    Indefinido = BarraProgressoIntermitente
    INDETERMINADO = BarraProgressoIntermitente
    Visual = BarraProgressoIntermitente
    Texto = SemBarraProgresso
    SEM_BARRA = SemBarraProgresso
    Normal = SemBarraProgresso
End Enum
