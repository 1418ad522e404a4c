Namespace IXRORA.Dominio
''' <summary>
''' A key/value setting of a group (table PARAMETRO_SISTEMA).
''' </summary>
Public Class ParametroSistema
    Public Property Grupo As ParametroSistemaGrupo
    Public Property Chave As String
    Public Property Valor As String
End Class
End Namespace
