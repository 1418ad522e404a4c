Imports IXRORA.Dominio
Imports TORRAVO.Utils

Namespace IXRORA.Negocio
    ''' <summary>
    ''' Contrato com funcionalidades sobre operações de pessoa
    ''' </summary>
    Public Interface IPessoaServico
        ''' <summary>
        ''' Adiciona uma pessoa
        ''' </summary>
        ''' <param name="pPessoa">Dados de pessoa</param>
        ''' <returns>Código da pessoa adicionada</returns>
        Function Adicionar(pPessoa As Pessoa) As Integer

        ''' <summary>
        ''' Retorna uma pessoa associado ao código informado
        ''' </summary>
        ''' <param name="pCodigoPessoa">Código da pessoa</param>
        ''' <returns>Dados da pessoa encontrada</returns>
        Function ObterPeloCodigo(pCodigoPessoa As Integer) As Pessoa

        ''' <summary>
        ''' Retorna uma pessoa associado ao CPF ou CNPJ informado
        ''' </summary>
        ''' <param name="pCPFCNPJ">CPF ou CNPJ da pessoa</param>
        ''' <param name="nome">Se diferente de vazio, é incluído na condição de pesquisa</param>
        ''' <returns>Dados da pessoa encontrada</returns>
        Function ObterPeloCPFCNPJ(pCPFCNPJ As String, Optional nome As String = "") As Pessoa

        ''' <summary>
        ''' Retorna o código da pessoa que é advogado
        ''' </summary>
        ''' <param name="pCodigoPessoa">Código da pessoa</param>
        ''' <returns>True se existir cadastro, false se não existir</returns>
        Function VerificaSePessoaEAdvogado(pCodigoPessoa As Integer) As Boolean

        ''' <summary>
        ''' Retorna o código da pessoa associada ao usuário informado
        ''' </summary>
        ''' <param name="pCodigoUsuario">Código do usuário</param>
        ''' <returns>Código da pessoa encontrada. Retorna 0 quando não encontra</returns>
        Function RetornaPessoaUsuario(pCodigoUsuario As Integer) As Integer

        ''' <summary>
        ''' Retorna o código da pessoa caso seja procurador, caso contrário retorna 0
        ''' </summary>
        ''' <param name="pCodigoPessoa">Código da pessoa</param>
        ''' <returns>True se é procurador, caso contrário false.</returns>
        Function RetornaPessoaProcurador(pCodigoPessoa As Integer) As Boolean

        ''' <summary>
        ''' Atualiza o cadastro de uma pessoa
        ''' </summary>
        ''' <param name="pPessoa">Dados de pessoa</param>
        Sub Atualizar(pPessoa As Pessoa)

        ''' <summary>
        ''' Substitui códigos de pessoas em cadastros relacionados, informando o código da pessoa a ser substituída pelo código da pessoa substituta
        ''' </summary>
        ''' <param name="pCodigoPessoaQueSai">Código da pessoa que será substituida</param>
        ''' <param name="pCodigoPessoaQueFica">Código da pessoa que irá substituir</param>
        ''' <param name="pControleProgresso">Controle de progresso</param>
        Sub SubstituirPessoa(pCodigoPessoaQueSai As Integer, pCodigoPessoaQueFica As Integer, pControleProgresso As ControleProgresso)

        ''' <summary>
        ''' Overload taking the two Pessoa objects instead of their codes. The first argument is the
        ''' person replaced and the second the person kept, in the same order as the overload above.
        ''' </summary>
        Sub SubstituirPessoa(pPessoaQueSai As Pessoa, pPessoaQueFica As Pessoa, pControleProgresso As ControleProgresso)

        ''' <summary>
        ''' Busca uma pessoa válida de acordo com o nome passado por parâmetro
        ''' </summary>
        ''' <param name="pNomePessoa">Nome da pessoa a ser banca.</param>
        ''' <returns>A pessoa com o nome solicitado ou o valor Nothing caso não seja encontrada.</returns>
        ''' <remarks>Este método NÃO deve ser utilizado, pois irá trazer um único resultado, problema quando existe
        '''          mais de uma pessoa com mesmo nome. Preferencialmente deve ser utilizado a busca por CPF ou CNPJ.
        '''</remarks>
        <Obsolete("Este método deve ser utilizado com cautela. Dê preferência para a opção de busca pelo CPF ou CNPJ.")>
        Function ObterPeloNome(pNomePessoa As String) As Pessoa

        ''' <summary>
        ''' Apura se determinada pessoa está vinculada a um determinado processo, independente do tipo de vinculação.
        ''' </summary>
        ''' <param name="codigoPessoa">O código identificador da pessoa a ser consultada.</param>
        ''' <param name="codigoProcesso">O código identificador do processo que será utilizado para apuração.</param>
        ''' <returns>Retorna verdadeiro se a Pessoa estiver vinculada a qualquer tipo de objeto do processo. Caso contrário, falso.</returns>
        Function VerificaSePessoaEstaVinculadaAoProcesso(codigoPessoa As Integer, codigoProcesso As Integer) As Boolean

    End Interface

End Namespace
