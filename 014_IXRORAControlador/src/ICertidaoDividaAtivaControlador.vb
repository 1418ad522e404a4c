Imports DRAVIREL.Integracao.Contracts
Imports IXRORA.Negocio
Imports TORRAVO.Utils

''' <summary>
''' Interface que delimita as assinaturas dos métodos do controlador de certidão de dívida ativa
''' </summary>
Public Interface ICertidaoDividaAtivaControlador

    ''' <summary>
    ''' Realiza a consulta de CDA com base no Ano, CPF/CNPJ ou Ano e Número
    ''' </summary>
    ''' <param name="filtros">O ano, CPF/CNPJ ou Ano e Número</param>
    ''' <returns>Retorna a lista de resultados de acordo com os parâmetros passados percorrendo todo o sgp para retornar o resultado</returns>
    ''' <remarks>Códigos de comentários: #L0702</remarks>
    Function ConsultarCDA(filtros As DTOConsultaCDA) As IEnumerable(Of DTOCertidaoDividaAtiva)

    ''' <summary>
    ''' Método que verifica se existe um arquivo do SPG PDF na pasta de origem, caso encontre uma delas, o retorno será o caminho dela
    ''' </summary>
    ''' <param name="listaIDsCDA">Id das CDA que serão pesquisados</param>
    ''' <returns>O dicionário com o ID e o caminho de cada uma das certidões</returns>
    ''' <remarks>Códigos de comentários: #L0702</remarks>
    Function Imprimir(listaIDsCDA As IEnumerable(Of Integer)) As IDictionary(Of Integer, String)

    ''' <summary>
    ''' Gera o arquivo de parcelamento
    ''' </summary>
    ''' <param name="listaCDAIDs">Lista de IDs das Certidões de Dívida Ativa</param>
    ''' <param name="targetFile">Arquivo zipado com os PDFs das certidões selecionadas</param>
    ''' <remarks>Códigos de comentários: #L0912</remarks> 
    Sub Imprimir(listaCDAIDs As IEnumerable(Of Integer), targetFile As String)
    ''' <summary>
    ''' método responsável por salvar em Lote as certidões, o número de pessoas em uma maior que em 1 o número de certidões
    ''' </summary>
    ''' <param name="listaCertidaoDividaAtiva">lista de certidões ativas</param>
    ''' <remarks>Código de registro: CDAS1212</remarks>
    Sub AdicionarListaCDA(listaCertidaoDividaAtiva As IEnumerable(Of DTOCertidaoDividaAtiva))

    ''' <summary>
    ''' Método responsável por adicionar uma nova certidão de dívida ativa
    ''' </summary>
    ''' <param name="CDA">Objeto certidão de dívida ativa</param>
    ''' <remarks>Código de registro: CDAS1213</remarks>
    Function AdicionarCDA(CDA As DTOCertidaoDividaAtiva) As Integer

    ''' <summary>
    ''' Converte o papel dos pontos para a Certidão de Dívida Ativa
    ''' 
    ''' </summary>
    ''' <param name="pControleProgresso">Controle de Progresso para a tarefa de conversão dos pontos para CDA</param>
    ''' <remarks>Códigos de comentários: #L4529</remarks>
    Sub ConverteCertidaoDividaAtiva(pControleProgresso As ControleProgresso)

    ''' <summary>
    ''' Realiza o envio de todos os dados da CDA para o peticionamento
    ''' </summary>
    ''' <remarks>Códigos de comentários: #L2493</remarks>
    Sub EnviaDadosPeticionamento(pListaIdsCDA As IEnumerable(Of Integer))

    ''' <summary>
    ''' Reponsável por atualizar apenas os dados do processo em uma determinada CDA ou CDAs
    ''' </summary>
    ''' <remarks>Códigos de comentários: #L2992</remarks>
    Function AtualizaAR(pcodigoProcesso As Integer) As Boolean

    ''' <summary>
    ''' Reponsável por atualizar apenas os dados do processo em uma determinada CDA ou CDAs
    ''' </summary>
    ''' <param name="pProcessos">Lista de números de processo separadas por ponto e vírgula. Exemplo: 5268-1; 879-2; 358-3</param>
    ''' <remarks>Códigos de comentários: #L2992</remarks>
    Function AtualizaAR(pProcessos As String) As Boolean

    ''' <summary>
    ''' Atualiza a lista de IDs da CDA no processo
    ''' </summary>
    ''' <param name="pListaIdsCDA">Lista com os códigos das CDAs para atualizar no processo</param>
    ''' <param name="pControleProgresso">Instancia do controle de progresso para cancelar a operação caso necessário</param>
    ''' <remarks>Códigos de comentários: #L2637</remarks>
    Function AtualizarCDAProcesso(pListaIdsCDA As IEnumerable(Of Integer), pControleProgresso As ControleProgresso) As IEnumerable(Of CertidaoDividaAtivaContract)

    ''' <summary>
    ''' Atualiza a CDA1507
    ''' </summary>
    ''' <remarks>Códigos de comentários: #L3120</remarks>
    Function AtualizarCDAProcesso(pIdCDA As Integer, pCarregaPDF As Boolean) As IEnumerable(Of CertidaoDividaAtivaContract)

    ''' <summary>
    ''' Reponsável por atualizar apenas os dados do processo em uma determinada CDA
    ''' </summary>
    ''' <param name="pListaIdsCDA">Lista com os códigos das CDAs para atualizar o dados no AR.Peticionamento</param>
    Sub AtualizaAR(pListaIdsCDA As IEnumerable(Of Integer))

    ''' <summary>
    ''' Reponsável por atualizar apenas os dados do processo em uma determinada CDA
    ''' </summary>
    ''' <param name="pcodigoProcesso">Código do processo que será atualizado</param>
    ''' <remarks>Códigos de comentários: #L2992</remarks>
    Function AtualizaPC(pcodigoProcesso As Integer) As Boolean

    ''' <summary>
    ''' Reponsável por atualizar apenas os dados do processo em uma determinada CDA ou CDAs
    ''' </summary>
    ''' <param name="pProcessos">Lista de números de processo separadas por ponto e vírgula. Exemplo: 5268-1; 879-2; 358-3</param>
    ''' <remarks>Códigos de comentários: #L2992</remarks>
    Function AtualizaPC(pProcessos As String) As Boolean

    ''' <summary>
    ''' Reponsável por atualizar apenas os dados do processo em uma determinada CDA
    ''' </summary>
    ''' <param name="pListaIdsCDA">Lista com os códigos das CDAs para atualizar o dados no PC</param>
    Sub AtualizaPC(pListaIdsCDA As IEnumerable(Of Integer))

    ''' <summary>
    ''' Atualiza os dados de situação da CDA após o enviar o processo para o Tgalnovio de Justiça
    ''' </summary>
    ''' <remarks>Código de registro: CDAS0311</remarks>
    Sub AtualizaPC(pProcesso As Integer, pSituacao As Short)

    ''' <summary>
    ''' Realiza a consulta de todas as CDAs que estão vinculadas a um determinado processo
    ''' </summary>
    ''' <param name="codigoProcesso">Código do processo a ser consultado</param>
    ''' <remarks>Código de registro: CDAS0312</remarks>
    Function ConsultarCDAsVinculadasAoProcesso(codigoProcesso As Long) As IDictionary(Of Integer, String)

    ''' <summary>
    ''' Realiza a consulta de todas as CDAs que estão vinculadas a um determinado processo
    ''' </summary>
    ''' <param name="codigoProcesso">Código do processo a ser consultado</param>
    ''' <remarks>Código de registro: CDAS0312</remarks>
    Function ConsultarValorCDAsVinculadasAoProcesso(codigoProcesso) As IDictionary(Of Integer, Decimal)

    ''' <summary>
    ''' The year is a Short and the CPF/CNPJ a String, the same key types used by
    ''' ObterPeloAnoENumero and ObterPessoas.
    ''' </summary>
    Function ConsultaTabela(pAno As Short, pCPFCNPJ As String) As DTOConsulta

    ''' <summary>
    ''' This looks up a single certificate by year and number together. ObterPessoas and
    ''' ObterDadosProcesso use the same pair.
    ''' </summary>
    Function ObterPeloAnoENumero(locProcuraAnoGrid As Short, locProcuraNrCertGrid As Integer) As DTOCertidaoDividaAtiva

    ''' <summary>
    ''' Any IEnumerable(Of Integer), such as an array or a List, binds to this overload. A
    ''' single Integer binds to the one below.
    ''' </summary>
    Function ObterPeloId(pListaIds As IEnumerable(Of Integer)) As IEnumerable(Of DTOCertidaoDividaAtiva)

    ''' <summary>
    ''' This overload returns one DTO, while the list overload returns a sequence.
    ''' </summary>
    Function ObterPeloId(pId As Integer) As DTOCertidaoDividaAtiva

    ''' <summary>
    ''' One pStatus value is applied to every ID in listaCDAIDs. Mixed statuses need separate
    ''' calls.
    ''' </summary>
    Function AtualizaCDAIntegrada(listaCDAIDs As IEnumerable(Of Integer), pStatus As Boolean) As Boolean

    ''' <summary>
    ''' This import works from explicit IDs and takes a ControleProgresso, so it can report
    ''' progress and be cancelled.
    ''' </summary>
    Function ImportarCertidoesDoAR(pListaIdsCertidoesAR As IEnumerable(Of Integer), pControleProgresso As ControleProgresso) As IEnumerable(Of DTOImportacaoCDA)
    ''' <summary>
    ''' This request works from a filter and takes no ControleProgresso, so it cannot report
    ''' progress or be cancelled.
    ''' </summary>
    Function SolicitaCertidoesDoAR(pFiltroImportacaoCDA As DTOFiltroImportacaoCDA) As IEnumerable(Of DTOImportacaoCDA)

    ''' <summary>
    ''' This returns the same DTOImportacaoCDA type that ExcluirCDA documents as the rows of the
    ''' report shown after the run.
    ''' </summary>
    Function AtualizarCDA(pListaIdsCDA As IEnumerable(Of Integer), pControleProgresso As ControleProgresso) As IEnumerable(Of DTOImportacaoCDA)

    ''' <summary>
    ''' Exclui uma CDA
    ''' </summary>
    ''' <remarks>Códigos de comentários: #L3502</remarks>
    Sub ExcluirCDA(pIdCDA As Integer)

    ''' <summary>
    ''' Exclui CDAs
    ''' </summary>
    ''' <param name="pListaIdsSelecionados">Um IEnumerable(Of Integer) representando a lista de IDs selecionados pelo usuário</param>
    ''' <param name="pControleProgresso">Interface de controle de progresso</param>
    ''' <returns>Um IEnumerable(Of DTOImportacaoCDA) representando as CDAs que serão exibidas no relatório pós execução</returns>
    ''' <remarks>Códigos de comentários: #L3502</remarks>
    Function ExcluirCDA(pListaIdsSelecionados As IEnumerable(Of Integer), pControleProgresso As ControleProgresso) As IEnumerable(Of DTOImportacaoCDA)
    ''' <summary>
    ''' The situation of all the listed IDs comes back as one String, not as one value per ID.
    ''' </summary>
    Function BuscaSituacaoCDA(pListaIdsCDA As IEnumerable(Of Integer), pControleProgresso As ControleProgresso) As String
    ''' <summary>
    ''' The certificate is identified by a Short year and an Integer number, the same pair used
    ''' by ObterPeloAnoENumero.
    ''' </summary>
    Function ObterPessoas(pAno As Short, pNumero As Integer) As IEnumerable(Of DTOPessoaProcesso)
    ''' <summary>
    ''' This overload is keyed by year and number. The one below is keyed by the internal ID, so
    ''' a call with one Integer binds there.
    ''' </summary>
    Function ObterDadosProcesso(pAnoCDA As Short, pNumeroCDA As Integer) As DTOProcesso
    Function ObterDadosProcesso(idCDA As Integer) As DTOProcesso
    ''' <summary>
    ''' This takes the whole DTO rather than an ID.
    ''' </summary>
    Sub ExcluirPessoasCDA(pDTOCDA As DTOCertidaoDividaAtiva)
    Function ObterOuImportarPessoasCDA(pdtoCDA As DTOCertidaoDividaAtiva) As IEnumerable(Of DTOPessoa)
    ''' <summary>
    ''' Both arguments are Integer, so swapped arguments compile. The certificate ID comes
    ''' first.
    ''' </summary>
    Sub AdicionarPessoaCDA(pIdCDA As Integer, pCodigoPessoa As Integer)

    ''' <summary>
    ''' This call takes no filter and returns every certificate the implementation selects.
    ''' </summary>
    Function ObterListaCDAProcessos() As IEnumerable(Of DTOCertidaoDividaAtiva)

End Interface
