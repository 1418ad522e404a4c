Imports IXRORA.Negocio
Imports TORRAVO.Utils

Public Interface IProcessoControlador

    ''' <summary>
    ''' A default on an interface member is built into each calling site, so callers that omit
    ''' the argument pass True. Changing it here reaches a caller only after that caller is
    ''' rebuilt.
    ''' </summary>
    Function Adicionar(ByVal pProcesso As DTOProcesso, Optional pPossuiIntegracaoSAJ As Boolean = True) As Integer

    Sub Excluir(ByVal pDTOProcesso As DTOProcesso)

    Sub ExcluirDoAR(ByVal pDTOProcesso As DTOProcesso)

    ''' <summary>
    ''' This looks up by the internal Integer code. ObterPeloNumeroDeDistribuicao looks up by
    ''' the distribution number held as a String.
    ''' </summary>
    Function ObterPeloCodigo(ByVal pCodigoProcesso As Integer) As DTOProcesso

    Function ObterPeloNumeroDeDistribuicao(ByVal pNumeroDistribuicao As String) As DTOProcesso
    ''' <summary>
    ''' busca o objeto Certidão de divida ativa utilizando como parametro o código do Processo 
    ''' </summary>
    ''' <param name="pCodigoProcesso">Codigo do Processo</param>
    ''' <returns> lista de certidoes vinculadas ao processon</returns>
    Function ObterCertidoesVinculadasAoProcesso(pCodigoProcesso As Integer) As System.Collections.Generic.IEnumerable(Of DTOCertidaoDividaAtiva)

    Function ObterDadosPessoaPeloCodigo(pCodigoPessoa As Integer) As DTOPessoaProcesso
    ''' <summary>
    ''' CPF and CNPJ are passed as a String, so leading zeros are kept.
    ''' </summary>
    Function ObterDadosPessoaPeloCPFCNPJ(pCPFCNPJ As String) As DTOPessoaProcesso


    ''' <summary>
    ''' Rotina reponsável pela geração de processo em lote
    ''' </summary>
    ''' <param name="pDTOGeracaoProgresso">Objeto DTO contendo os parametros iniciais para a inclusão em lote de processo vindo de uma Certidão de Dívida Ativa</param>
    ''' <param name="pListaIdsCertidaoDividaAtiva">Lista de CDAs para geração de processos</param>
    ''' <param name="pControleProgresso">Objeto utilizado para controle de progresso e cancelamento da operação de inclusão em lote</param>
    ''' <remarks>Códigos de comentários: #L1411</remarks> 
    Function GerarProcessoEmLote(pDTOGeracaoProgresso As DTOGeracaoProcesso, pListaIdsCertidaoDividaAtiva As IEnumerable(Of Integer), pControleProgresso As ControleProgresso) As IEnumerable(Of DTORetornoGeracaoProcessoEmLote)

    ''' <summary>
    ''' Método que verifica se a pessoa é advogado ou não
    ''' </summary>
    Function VerificaSePessoaEAdvogado(pCodigoPessoa As Integer) As Boolean

    ''' <summary>
    ''' Verifica se o processo é de Execução fiscal
    ''' </summary>
    ''' <param name="pTipoAcao">Tipo da Ação</param>
    ''' <returns>True se sim e false se não</returns>
    Function VerificaSeProcessoEExecucaoFiscal(pTipoAcao As Integer, pArea As Integer, pAssunto As Integer) As Boolean

    ''' <summary>
    ''' Obtém os parâmetros físicos pré determinados da execução fiscal
    ''' </summary>
    Function ObterParametrosExecucaoFiscal() As DTOParametrosExecucaoFiscal

    ''' <summary>
    ''' Método para Alterar um processo
    ''' </summary>
    Function Atualizar(pDTOProcesso As DTOProcesso, Optional pPossuiIntegracaoSAJ As Boolean = True) As Integer

    ''' <summary>
    ''' This takes the whole DTO rather than only the process code.
    ''' </summary>
    Function VerificarSeExistemCompromissosVinculadosAoProcesso(pDTOProcesso As DTOProcesso) As Boolean

    Sub AtualizarDadosPeticionamentoNoAR(pDTOProcesso As DTOProcesso)

    ''' <summary>
    ''' Converte um processo Administrativo, Executivo e Extra-Judicial para o formato dos novos processos
    ''' </summary>
    ''' <param name="controleProgresso">Interface de controle de progresso</param>
    ''' <remarks>Códigos de comentários: #L4542</remarks>
    Sub ConverterProcesso(controleProgresso As ControleProgresso)

    ''' <summary>
    ''' Retorna o autor padrão, se já não existir retorna nulo
    ''' </summary>
    Function ObterAutorPadrao() As DTOPessoaProcesso

    Function VerificaSeProcessoUsaNovoConceito(pCodigoProcesso As Integer) As Boolean

    ''' <summary>
    ''' A certificate is identified by year and number together. The year is a Short, as in
    ''' ObterPeloAnoENumero in the certificate controller.
    ''' </summary>
    Function ObterSituacaoCertidao(pAnoCertidao As Short, pNumeroCertidao As Integer) As SituacaoCertidaoDividaAtiva

    ''' <summary>
    ''' The Integer area, action type, subject and organ codes all share one type. Swapping any
    ''' two of them still compiles, so keep the order shown.
    ''' </summary>
    Function ImportarPeticoesAR(ids As System.Collections.Generic.IEnumerable(Of Integer), cdArea As Integer, cdTipoAcao As Integer, cdAssunto As Integer, cdOrgao As Integer, controleProgresso As ControleProgresso) As IList(Of DTORetornoImportacaoPeticao)

    Function ConsultarPeticoesAR(pFiltroPeticao As DTOFiltroImportacaoProcesso) As IList(Of DTOProcesso)

    Sub ExcluirPessoasDoProcesso(pCodigoProcesso As Integer)

    Sub ExcluirVinculoProcessoPessoaTipoReuComCPFZerado(pCodigoProcesso As Integer)

    ''' <summary>
    ''' Both arguments are Integer, so swapping them still compiles. Keep the process code
    ''' first.
    ''' </summary>
    Sub AdicionaReusNoProcesso(codigoProcesso As Integer, codigoPessoa As Integer)

    ''' <summary>
    ''' Retorna a lista de processos de um determinado procurado em que o processo não esta baixado
    ''' </summary>
    Function ObterListaProcessosAtivosDoProcurador(codigoPessoa As Integer) As IEnumerable(Of DTOProcesso)

    ''' <summary>
    ''' Retorna a lista de processos que não estão baixados
    ''' </summary>
    Function ObterListaProcessosAtivos() As IEnumerable(Of DTOProcesso)

    ''' <summary>
    ''' This defaults to True, like Adicionar and Atualizar, so callers that omit it pass True.
    ''' </summary>
    Function AtualizarDadosProcesso(pDTOProcesso As DTOProcesso, Optional pPossuiIntegracaoSAJ As Boolean = True) As Integer

    ''' <summary>
    ''' Decimal is used in and out, which keeps monetary values free of binary rounding.
    ''' </summary>
    Function SucumbenciaPorTipoAcaoEArea(pValorCausa As Decimal, pCodigoArea As Integer, pCodigoTipoAcao As Integer) As Decimal
End Interface
