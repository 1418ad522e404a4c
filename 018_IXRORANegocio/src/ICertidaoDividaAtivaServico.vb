Imports IXRORA.Dominio
Imports TORRAVO.Utils

Namespace IXRORA.Negocio
    ''' <summary>
    ''' Interface para o serviço de certidão de dívida ativa.
    ''' </summary>
    ''' <remarks>
    ''' Interface em construção...
    ''' </remarks>
    Public Interface ICertidaoDividaAtivaServico

        ''' <summary>
        ''' Realiza a consulta por uma lista de CDAs a partir dos filtros passados como parâmetro.
        ''' </summary>
        ''' <param name="filtros">Filtros de consultas de CDAs.</param>
        ''' <returns>A lista de CDAs com os critérios passados como parâmetro.</returns>
        Function ConsultarCDA(filtros As DTOConsultaCDA) As IEnumerable(Of CertidaoDividaAtiva)

        ''' <summary>
        ''' Realiza a inclusão de uma lista de CDAs.
        ''' </summary>
        ''' <param name="listaCertidaoDividaAtiva">Lista de CDAs para ser adicionada a base de dados.</param>
        Sub AdicionarListaCDA(listaCertidaoDividaAtiva As IEnumerable(Of CertidaoDividaAtiva))

        ''' <summary>
        ''' Realiza a inclusão de uma CDA e retorna o ID dela.
        ''' </summary>
        ''' <param name="CDA">Lista de CDAs para ser adicionada a base de dados.</param>
        Function AdicionarCDA(CDA As CertidaoDividaAtiva) As Integer

        ''' <summary>
        ''' Gera o arquivo de SPDF para impressão a partir do id da CDA.
        ''' </summary>
        ''' <param name="locListaIDsCDA">Lista de Ids de CDAs.</param>
        Function Imprimir(locListaIDsCDA As IEnumerable(Of Integer)) As IDictionary(Of Integer, String)

        ''' <summary>
        ''' Gera o arquivo de SPDF para impressão a partir do id da CDA.
        ''' </summary>
        ''' <param name="listaCDAIDs">Lista de Ids de CDAs a ser impressa.</param>
        ''' <param name="targetFile">Caminho do arquivo a ser gerado.</param>
        Sub Imprimir(listaCDAIDs As IEnumerable(Of Integer), targetFile As String)

        ''' <summary>
        ''' Irá converter a última versão das CDAs para o novo modelo de certidões.
        ''' </summary>
        ''' <param name="controleProgresso"></param>
        Sub ConverteCertidaoDividaAtiva(controleProgresso As ControleProgresso)

        ''' <summary>
        ''' Retornas as CDAs vinculadas a um processo.
        ''' </summary>
        ''' <param name="codigoProcesso">Código do processo</param>
        ''' <returns>Lista de CDAs Vinculadas ao processo</returns>
        Function ConsultarCDAsVinculadasAoProcesso(codigoProcesso) As IDictionary(Of Integer, String)

        ''' <summary>
        ''' Retorna as CDAs vinculadas a um processo com seu respectivo valor
        ''' </summary>
        ''' <param name="codigoProcesso">Código do processo</param>
        ''' <returns>Dicionário de CDAs vinculadas ao processo com seu respectivo valor</returns>
        Function ConsultarValorCDAsVinculadasAoProcesso(codigoProcesso) As IDictionary(Of Integer, Decimal)

        ''' <summary>
        ''' Sends the data of the certificates with these identifiers for petition filing. As a Sub
        ''' it returns no result, so a failure can only surface as an exception. The integration
        ''' flag is kept by the separate AtualizaCDAIntegrada.
        ''' </summary>
        Sub EnviaDadosPeticionamento(pListaIdsCDA As IEnumerable(Of Integer))

        ''' <summary>
        ''' Retorna a CDA pelo ano e número.
        ''' </summary>
        ''' <param name="pAno">Ano da CDA</param>
        ''' <param name="pNumero">Número da CDA</param>
        ''' <returns></returns>
        Function ObterPeloAnoENumero(pAno As Short, pNumero As Integer) As CertidaoDividaAtiva

        ''' <summary>
        ''' Retorna as certidões de dívida ativa pelo ID.
        ''' </summary>
        ''' <param name="pListaIds">Lista de identificadores de certidões.</param>
        ''' <returns></returns>
        Function ObterPeloId(pListaIds As IEnumerable(Of Integer)) As IEnumerable(Of CertidaoDividaAtiva)

        ''' <summary>
        ''' Retorna a certidão de dívida ativa pelo ID.
        ''' </summary>
        ''' <param name="id">Identificador da certidão.</param>
        ''' <returns></returns>
        Function ObterPeloId(id As Integer) As CertidaoDividaAtiva


        ''' <summary>
        ''' Realiza a consulta das CDA's utilizando os parâmetros obtidos pelo envio do peticionamento
        ''' </summary>
        ''' <param name="pAno">Ano da CDA</param>
        ''' <param name="pCPFCNPJ">CPF ou CNPJ do devedor</param>
        ''' <returns>Valor monetário e lista de CDAs encontradas no DTOConsulta</returns>
        Function ConsultaTabela(pAno As Short, pCPFCNPJ As String) As DTOConsulta

        ''' <summary>
        ''' Atualiza o status da certidão integrada no campo 'inIntegrada'
        ''' </summary>
        ''' <param name="pListaIdsCDA">Lista de identificadores de certidões.</param>
        ''' <param name="pStatus">Status da integração com o peticionamento</param>
        ''' <returns></returns>
        Function AtualizaCDAIntegrada(pListaIdsCDA As IEnumerable(Of Integer), pStatus As Boolean) As Boolean

        ''' <summary>
        ''' Obtém a pessoa principal de uma CDA. Pode ser tanto o autor quanto o devedor principal.
        ''' </summary>
        ''' <param name="pCertidaoDividaAtiva">Certidão de dívida ativa que será avaliada.</param>
        ''' <returns></returns>
        Function ObterPessoaPrincipal(pCertidaoDividaAtiva As CertidaoDividaAtiva) As Pessoa


        ''' <summary>
        ''' Este método permite realizar a importação das certidões informadas do AR para o SAJ-PC.
        ''' </summary>
        ''' <param name="pListaIdsCertidoesAR">Lista de certidões a serem importadas.</param>
        ''' <param name="pControleProgresso">Interface a ser implementada para obter o progresso do processamento das certidões.</param>
        ''' <returns></returns>
        Function ImportarCertidoesDoAR(pListaIdsCertidoesAR As IList(Of Integer), pControleProgresso As ControleProgresso) As IEnumerable(Of DRAVIREL.Integracao.Contracts.CertidaoDividaAtivaContract)

        ''' <summary>
        ''' Administra a chamada da busca de certidões para o Sistema AR.
        ''' </summary>
        ''' <param name="pFiltroCDAContract">Uma abstração com os parâmetros de filtro para a busca de certidões.</param>
        ''' <returns></returns>
        Function SolicitaCertidoesDoAR(pFiltroCDAContract As DRAVIREL.Integracao.Contracts.FiltrosCertidaoDividaAtivaContract) As IEnumerable(Of DRAVIREL.Integracao.Contracts.CertidaoDividaAtivaContract)

        ''' <summary>
        ''' Atualiza uma lista de CDAs
        ''' </summary>
        ''' <param name="pListaIdsCDA">Lista de CDAs</param>
        ''' <param name="pControleProgresso">Controle de progresso</param>
        ''' <returns></returns>
        Function AtualizarCDA(pListaIdsCDA As IEnumerable(Of Integer), pControleProgresso As ControleProgresso) As IEnumerable(Of DRAVIREL.Integracao.Contracts.CertidaoDividaAtivaContract)

        ''' <summary>
        ''' Atualiza uma CDA
        ''' </summary>
        ''' <param name="pIdsCDA">Id da CDA a ser atualizada</param>
        ''' <param name="pCarregaPDF">Indica se deve ser carregado o PDF da certidão</param>
        ''' <returns></returns>
        Function AtualizarCDA(pIdsCDA As Integer, pCarregaPDF As Boolean) As IEnumerable(Of DRAVIREL.Integracao.Contracts.CertidaoDividaAtivaContract)

        ''' <summary>
        ''' Exclui uma CDA do SAJ-PC
        ''' </summary>
        ''' <param name="pListaIdsSelecionados">Lista de CDAs a serem excluídas</param>
        ''' <param name="pControleProgresso">Controle de progresso</param>
        ''' <returns></returns>
        Function ExcluirCDA(pListaIdsSelecionados As IEnumerable(Of Integer), pControleProgresso As ControleProgresso) As IEnumerable(Of DTOResultadoProcessamentoCDA)

        ''' <summary>
        ''' Exclui CDA de processo
        ''' </summary>
        ''' <param name="pIdCDA"></param>
        Sub ExcluirCDA(pIdCDA As Integer)

        ''' <summary>
        ''' Busca a situação de pagamento da(s) CDA(s)
        ''' </summary>
        ''' <param name="pListaIdsCDA"></param>
        ''' <param name="pControleProgresso"></param>
        ''' <returns></returns>
        Function BuscaSituacaoCDA(pListaIdsCDA As IEnumerable(Of Integer), pControleProgresso As ControleProgresso) As String

        ''' <summary>
        ''' Lista as pessoas relacionadas à CDA
        ''' </summary>
        ''' <param name="pAnoCDA">Ano da CDA</param>
        ''' <param name="pNumeroCDA">Número da CDA</param>
        ''' <returns>Lista de pessoas que estão relacionadas à CDA</returns>
        Function ObterPessoas(pAnoCDA As Short, pNumeroCDA As Integer) As IEnumerable(Of Pessoa)

        ''' <summary>
        ''' Retorna detalhes do processo a partir da CDA
        ''' </summary>
        ''' <param name="pAnoCDA"></param>
        ''' <param name="pNumeroCDA"></param>
        ''' <returns></returns>
        Function ObterDadosProcesso(pAnoCDA As Short, pNumeroCDA As Integer) As DTODetalhesProcesso

        ''' <summary>
        ''' Retorna detalhes do processo a partir da CDA
        ''' </summary>
        ''' <param name="pidCDA"></param>
        ''' <returns></returns>
        Function ObterDadosProcesso(pidCDA As Integer) As DTODetalhesProcesso

        ''' <summary>
        ''' Obtém a situação de certidão de dívida ativa a partir da chave primária.
        ''' </summary>
        ''' <param name="pAnoCertidao">O ano da certidão</param>
        ''' <param name="pNumeroCertidao">O número da certidão</param>
        ''' <returns>Retorna instancia de situação de CDA caso seja encontrada, caso contrário retorna Nothing.</returns>
        Function ObterSituacao(pAnoCertidao As Short, pNumeroCertidao As Integer) As CertidaoDividaAtivaSituacao

        ''' <summary>
        ''' Tenta obter os registros de Pessoas já existentes ou realiza a importação do cadastro para a base local.
        ''' </summary>
        ''' <param name="pPartePassiva">A lista de partes passivas a serem tratadas.</param>
        ''' <returns></returns>
        Function ObterOuImportarPessoasCDA(pPartePassiva As IEnumerable(Of PessoaCDAe), pDataAtualizacao As Date) As IEnumerable(Of Pessoa)

        ''' <summary>
        ''' Tenta obter os registros de Pessoas já existentes ou realiza a importação do cadastro para a base local.
        ''' </summary>
        ''' <param name="pCDAContract">A CDA com as partes a serem tratadas.</param>
        ''' <returns></returns>
        Function ObterOuImportarPessoasCDA(pCDAContract As DRAVIREL.Integracao.Contracts.CertidaoDividaAtivaContract) As IEnumerable(Of Pessoa)

        ''' <summary>
        ''' Remove todos os vínculos de pessoa a uma CDA.
        ''' </summary>
        ''' <param name="pCDA">A CDA cujos vínculos serão excluídos.</param>
        Sub ExcluirPessoasCDA(pCDA As CertidaoDividaAtiva)

        ''' <summary>
        ''' Adiciona o vínculo de uma pessoa a uma CDA.
        ''' </summary>
        ''' <param name="pIdCDA">O código identificador da CDA</param>
        ''' <param name="pCodigoPessoa">O código identificador da Pessoa</param>
        Sub AdicionarPessoaCDA(pIdCDA As Integer, pCodigoPessoa As Integer)

        ''' <summary>
        ''' Atualiza o número da versão no AR
        ''' </summary>
        ''' <param name="pListaIdsCDA"></param>
        ''' <returns></returns>
        Function AtualizaCDANumeroVersaoSAJ(pListaIdsCDA As IEnumerable(Of Integer)) As Boolean


        ''' <summary>
        ''' Atualiza a situação das CDAs de um processo
        ''' </summary>
        ''' <param name="pProcesso"></param>
        ''' <returns></returns>
        Function AtualizaSituacaoCDA(pProcesso As Integer, pSituacao As Short) As Boolean

        ''' <summary>
        ''' Obtém as CDAs e suas respectivas situações em Processo
        ''' </summary>
        ''' <returns></returns>
        Function ObterListaCDAProcessos() As IEnumerable(Of CertidaoDividaAtiva)

    End Interface
End Namespace
