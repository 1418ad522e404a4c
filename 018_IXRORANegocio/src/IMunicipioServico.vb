Imports IXRORA.Dominio

Namespace IXRORA.Negocio
    ''' <summary>
    ''' Contrato com funcionalidades descrever operações com município
    ''' </summary>
    Public Interface IMunicipioServico
        ''' <summary>
        ''' Retorna um município conforme parâmetros informados
        ''' </summary>
        ''' <param name="dsMunicipio">Nome do municipio</param>
        ''' <param name="cdUf">Código da Unidade Federativa</param>
        ''' <returns>Município encontrado</returns>
        Function ObterPeloNome(dsMunicipio As String, cdUf As String) As Municipio

        ''' <summary>
        ''' Adiciona um município
        ''' </summary>
        ''' <param name="dMunicipio">Lista de municípios</param>
        ''' <returns>Código do município adicionado</returns>
        Function Adicionar(dMunicipio As Municipio) As Integer
    End Interface

End Namespace
