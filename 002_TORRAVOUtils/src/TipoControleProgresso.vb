''' <summary>
''' Implicit values run from 0 to 3, so an unset value means SemBarraProgresso.
''' </summary>
Public Enum TipoControleProgresso
    SemBarraProgresso
    BarraProgressoIntermitente
    BarraProgressoContinua
    BarraProgressoBlocos
End Enum
