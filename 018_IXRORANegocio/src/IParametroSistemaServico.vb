' Two contracts for system parameters. IParametroSistemaServico loads an IParametroSistema for a
' ParametroSistemaGrupo, writes it back through Atualizar, and adds single key/value entries.
' IParametroSistema holds the loaded ParametroSistema entries and reads or sets their values by
' parameter name.
Imports IXRORA.Dominio

Namespace IXRORA.Negocio
    Public Interface IParametroSistema

        Sub Carregar(listaParametroSistema As IEnumerable(Of ParametroSistema))

        Sub SetValorParametro(parametro As String, valor As Object)

        Function ListarParametros() As List(Of ParametroSistema)

        Function GetParametroSistema(parametro As String) As ParametroSistema

        Function GetValorParametro(parametro As String) As Object

    End Interface

    Public Interface IParametroSistemaServico
        Function Carregar(parametroSistemaGrupo As ParametroSistemaGrupo) As IParametroSistema

        Sub Atualizar(parametroSistema As IParametroSistema)

        Sub Adicionar(parametroSistemaGrupo As ParametroSistemaGrupo, chave As String, valor As String)

    End Interface
End Namespace
