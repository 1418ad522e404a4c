Imports IXRORA.Dominio

Namespace IXRORA.Negocio
    ''' <summary>
    ''' Contrato com funcionalidades sobre operações de endereço
    ''' </summary>
    Public Interface IEnderecoServico

        ''' <summary>
        ''' Adiciona um endereço
        ''' </summary>
        ''' <param name="listaEndereco">Lista de endereço</param>
        ''' <returns>True, se a operação foi efetuada com sucesso, caso contrário, False.</returns>
        Function Adicionar(listaEndereco As List(Of Endereco)) As Boolean

        ''' <summary>
        ''' Retorna os endereços por meio do código da pessoa
        ''' </summary>
        ''' <param name="pCodigoPessoa">Código da pessoa</param>
        ''' <returns>Lista de endereços encontrado</returns>
        Function ObterPeloCodigo(pCodigoPessoa As Integer) As List(Of Endereco)
    End Interface

End Namespace
