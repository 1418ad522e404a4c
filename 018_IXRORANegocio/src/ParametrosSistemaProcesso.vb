' Parameter group for ProcessoInicial whose only stored value is DataConversao, saved under that
' property name.
Imports IXRORA.Dominio

Namespace IXRORA.Negocio
Public Class ParametrosSistemaProcesso
    Inherits ParametroSistemaBase

    Public Sub New()
        Grupo = ParametroSistemaGrupo.ProcessoInicial
    End Sub

    Public Property DataConversao As Date

End Class

End Namespace
