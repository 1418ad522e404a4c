' Contract for the system parameters of a group: load them into a typed object, save them from
' one, or add a single key with a string value.
Imports IXRORA.Negocio

Public Interface IParametroSistemaControlador
    Function Carregar(Of T)(parametroSistemaGrupo As IXRORA.Dominio.ParametroSistemaGrupo) As T
    Sub Atualizar(Of T)(parametroSistemaGrupo As IXRORA.Dominio.ParametroSistemaGrupo, dtoParametroSistema As T)
    Sub Adicionar(parametroSistemaGrupo As IXRORA.Dominio.ParametroSistemaGrupo, chave As String, valor As String)
End Interface
