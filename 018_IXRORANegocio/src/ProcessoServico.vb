' Stores and maintains legal cases in the Processo table, together with their links to people and
' to certidões de dívida ativa, and moves case data to and from the remote petition and certidão
' services. Every database step is a SQL string built with String.Format or interpolation and run
' through supExecutaSQL, supConsultaSQL or supValorSQL; a False result is turned into an
' exception. Adding and updating follow one path: validate the certidão links, write the Processo
' row, rebuild its PessoaProcesso rows, then relink the certidões. Deletion, batch generation and
' petition import run inside supBeginTrans/supCommitTrans and call supRollback on failure.
Imports LannoLia.modSUSQL
Imports LannoLia.modTALMERIA
Imports IXRORA.Dominio
Imports TORRAVO.Utils
Imports TORRAVO.Utils.StringExtensions
Imports TORRAVO.Utils.EnumHelper
Imports TORRAVO.Utils.EnumExtensions
Imports TORRAVO.Utils.DateTimeExtensions
Imports TORRAVO.Utils.DoubleExtensions
Imports VBLibrary

Namespace IXRORA.Negocio
Partial Public Class ProcessoServico
    Implements IProcessoServico

    ''' <summary>
    ''' Leaves every collaborator unset. Each private property below builds its default
    ''' implementation the first time it is read, so an instance made this way works without any
    ''' further setup.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Presets the parameters service and the two remote proxies, so other implementations can be
    ''' substituted for them. Every other collaborator stays lazy. A Nothing argument is stored as
    ''' it is, and the matching getter then builds the default on its first read.
    ''' </summary>
    Public Sub New(ByVal pParametrosSistemaServico As IParametrosSistemaLegadoServico,
                   ByVal pCertidaoDividaAtivaProxy As DRAVIREL.Integracao.Contracts.ICertidaoDividaAtivaService,
                   ByVal pPeticaoProxy As DRAVIREL.Integracao.Contracts.IPeticaoService)

        Me.ParametrosSistemaLegadoServico = pParametrosSistemaServico
        Me.CertidaoDividaAtivaProxy = pCertidaoDividaAtivaProxy
        Me.PeticaoProxy = pPeticaoProxy

    End Sub


#Region "Propriedades"
    ''' <summary>
    ''' Backing field for the lazy property below. It stays Nothing until the getter runs or a value
    ''' is injected through the constructor or setter.
    ''' </summary>
    Private _parametrosSistemaLegadoServico As IParametrosSistemaLegadoServico
    Private Property ParametrosSistemaLegadoServico As IParametrosSistemaLegadoServico
        Get
            ' The default implementation is built only on first use and is then reused for the
            ' life of this instance. The same pattern repeats for every collaborator in this
            ' region. Assigning Nothing through the setter makes the next read build a fresh
            ' default.
            If _parametrosSistemaLegadoServico Is Nothing Then
                _parametrosSistemaLegadoServico = New ParametrosSistemaLegadoServico()
            End If
            Return _parametrosSistemaLegadoServico
        End Get
        Set(value As IParametrosSistemaLegadoServico)
            _parametrosSistemaLegadoServico = value
        End Set
    End Property

    Private _certidaoDividaAtivaServico As ICertidaoDividaAtivaServico
    ''' <summary>
    ''' Local certidão service. It checks certidão situations before an insert, loads the people of
    ''' each certidão, refreshes certidões during batch generation, adds imported certidões and
    ''' re-reads certidões by year and number when they are linked.
    ''' </summary>
    Private Property CertidaoDividaAtivaServico As ICertidaoDividaAtivaServico
        Get
            If _certidaoDividaAtivaServico Is Nothing Then
                _certidaoDividaAtivaServico = New CertidaoDividaAtivaServico()
            End If
            Return _certidaoDividaAtivaServico
        End Get
        Set(value As ICertidaoDividaAtivaServico)
            _certidaoDividaAtivaServico = value
        End Set
    End Property

    Private _dataHoraServico As TORRAVO.Utils.IDataHoraServico
    ''' <summary>
    ''' Source of the server date and time. It is written to dtAtualizacao on every insert and
    ''' update, and it supplies the inclusion date shared by all processes of one batch generation.
    ''' </summary>
    Private Property DataHoraServico As TORRAVO.Utils.IDataHoraServico
        Get
            If _dataHoraServico Is Nothing Then
                _dataHoraServico = New TORRAVO.Utils.DataHoraServico()
            End If
            Return _dataHoraServico
        End Get
        Set(value As TORRAVO.Utils.IDataHoraServico)
            _dataHoraServico = value
        End Set
    End Property

    Private _tipoAcaoServico As ITipoAcaoServico
    ''' <summary>
    ''' Used only by CalcularValorSucumbencia, to look up the sucumbência percentage of a tipo de
    ''' ação within an area.
    ''' </summary>
    Private Property TipoAcaoServico As ITipoAcaoServico
        Get
            If _tipoAcaoServico Is Nothing Then
                _tipoAcaoServico = New TipoAcaoServico()
            End If
            Return _tipoAcaoServico
        End Get
        Set(value As ITipoAcaoServico)
            _tipoAcaoServico = value
        End Set
    End Property

    Private _tipoPessoaServico As ITipoPessoaServico
    ''' <summary>
    ''' Resolves TipoPessoa records by their description. The code here asks it for "Réu", "Autor"
    ''' and "Advogado Autor".
    ''' </summary>
    Private Property TipoPessoaServico As ITipoPessoaServico
        Get
            If _tipoPessoaServico Is Nothing Then
                _tipoPessoaServico = New TipoPessoaServico()
            End If
            Return _tipoPessoaServico
        End Get
        Set(value As ITipoPessoaServico)
            _tipoPessoaServico = value
        End Set
    End Property

    Private _pessoaServico As IPessoaServico
    ''' <summary>
    ''' Used only by ImportarPeticoesAR, to load the lawyer whose code was found from the petition's
    ''' OAB registration.
    ''' </summary>
    Private Property PessoaServico As IPessoaServico
        Get
            If _pessoaServico Is Nothing Then
                _pessoaServico = New PessoaServico()
            End If
            Return _pessoaServico
        End Get
        Set(value As IPessoaServico)
            _pessoaServico = value
        End Set
    End Property

    Private _certidaoDividaAtivaProxy As DRAVIREL.Integracao.Contracts.ICertidaoDividaAtivaService
    ''' <summary>
    ''' Remote certidão service. Excluir and ExcluirDoAR send petition deletions to it, and
    ''' ConverteProcesso sends it batches of petitions for conversion.
    ''' </summary>
    Private Property CertidaoDividaAtivaProxy As DRAVIREL.Integracao.Contracts.ICertidaoDividaAtivaService
        Get
            If _certidaoDividaAtivaProxy Is Nothing Then
                _certidaoDividaAtivaProxy = New DRAVIREL.Integracao.Proxies.CertidaoDividaAtivaProxy()
            End If
            Return _certidaoDividaAtivaProxy
        End Get
        Set(value As DRAVIREL.Integracao.Contracts.ICertidaoDividaAtivaService)
            _certidaoDividaAtivaProxy = value
        End Set
    End Property

    Private _peticaoProxy As DRAVIREL.Integracao.Contracts.IPeticaoService
    ''' <summary>
    ''' Remote petition service. It is used to search petitions, to fetch one petition by ID and to
    ''' mark a petition as integrated after a successful import.
    ''' </summary>
    Private Property PeticaoProxy As DRAVIREL.Integracao.Contracts.IPeticaoService
        Get
            If _peticaoProxy Is Nothing Then
                _peticaoProxy = New DRAVIREL.Integracao.Proxies.PeticaoProxy()
            End If
            Return _peticaoProxy
        End Get
        Set(value As DRAVIREL.Integracao.Contracts.IPeticaoService)
            _peticaoProxy = value
        End Set
    End Property

#End Region

#Region "Métodos Públicos"

    ''' <summary>
    ''' Adiciona um processo
    ''' </summary>
    ''' <param name="pProcesso">Processo</param>
    ''' <returns>Retorna o código do processo adicionado</returns>
    Public Function Adicionar(pProcesso As Processo, pPossuiIntegracaoSAJ As Boolean) As Integer Implements IProcessoServico.Adicionar
        ' Delegates with pIncluiPessoasDaCdaNoProcesso set to False. Only the people already in
        ' pProcesso.PessoasProcesso are written; the people of the certidões are not merged in.
        Return Adicionar(pProcesso, pPossuiIntegracaoSAJ, False)
    End Function

    ''' <summary>
    ''' Atualiza um processo
    ''' </summary>
    ''' <param name="pProcesso">Processo</param>
    ''' <param name="pPossuiIntegracaoSAJ">Sistema possui integração com SAJ</param>
    Public Function Atualizar(pProcesso As Processo, pPossuiIntegracaoSAJ As Boolean) As Integer Implements IProcessoServico.Atualizar
        ' Delegates with pIncluiPessoasDaCdaNoProcesso set to False. The author and defendant
        ' entries already in the list are kept instead of being rebuilt from the certidões.
        Return Atualizar(pProcesso, pPossuiIntegracaoSAJ, False)
    End Function

    ''' <summary>
    ''' Atualiza os dados de distribuição e fase do processo.
    ''' </summary>
    Public Shared Sub AtualizarProcessoAjuizado(processo As Processo)
        ' Shared, so it uses no instance collaborators and opens no transaction of its own. Both
        ' Fase and Envio must be set, because their Codigo is read. inRejeitadoTJ is always reset
        ' to 'N', and the distribution number is quoted after supDuplicaApostrofo doubles its
        ' apostrophes. A False result from supExecutaSQL becomes an exception.
        If Not supExecutaSQL(String.Format("UPDATE Processo
                    SET nrDistribuicao = '{0}',
                        dtDistribuicao = {1},
                        inRejeitadoTJ = 'N',
                        cdFase = {2},
                        cdEnvio = {3}
                    WHERE cdProcesso = {4}", supDuplicaApostrofo(processo.NumeroDistribuicao),
                                             ConvertDateTimeToDatabaseFormat(processo.DataDistribuicao),
                                             processo.Fase.Codigo,
                                             processo.Envio.Codigo,
                                             processo.Codigo), 512, glbDataBaseODBC) Then
            Throw New Exception("Não foi possível atualizar os dados do Processo com inconsistências na integração.")
        End If

    End Sub

    ''' <summary>
    ''' Exclui um processo.
    ''' </summary>
    ''' <param name="pProcesso">Processo</param>
    Public Sub Excluir(pProcesso As Processo) Implements IProcessoServico.Excluir
        ' Built only after every local delete has run, to tell the remote certidão service which
        ' petition to drop.
        Dim lPeticao As DRAVIREL.Integracao.Contracts.PeticaoContract

        'Se existem processos juntados a este processo
        If VerificaSeExistemProcessosJuntados(pProcesso) Then
            ' All three checks run before the transaction opens, so a refused deletion writes
            ' nothing and needs no rollback. They are evaluated in order, and the first one that
            ' matches decides the message.
            Throw New Exception("Existem processos juntados a este processo. Exclusão não permitida!")
        End If

        'Se este processo está juntado a outro processo
        If VerificaSeProcessoEstaJuntadoAOutros(pProcesso) Then
            Throw New Exception("Este processo encontra-se juntado a um processo principal. Exclusão não permitida!")
        End If

        'Se este processo possui andamento de petição
        If VerificaSeProcessoJaFoiPeticionado(pProcesso) Then
            ' Counts as petitioned when any Andamento row of this process has inTipoAto 5.
            Throw New Exception("Este processo foi peticionado. Exclusão não permitida!")
        End If

        ' Everything below runs in one transaction. Rows in the dependent tables are removed
        ' before the Processo row itself. Any exception, including one from the remote call, rolls
        ' back every local change made here.
        Try

            supBeginTrans()

            'Exclui todas as pessoas do processo.
            ExcluirPessoasDoProcesso(pProcesso.Codigo)

            'Exclui processo da tabela Certidao, 
            ExcluirProcessoDaTabelaCertidao(pProcesso)

            'Exclui os andamentos do processo.
            ExcluirAndamentosDoProcesso(pProcesso)

            'Exclui os documentos do processo.
            ExcluirDocumentosDoProcesso(pProcesso)

            'Exclui as custas do processo.
            ExcluirCustasDoProcesso(pProcesso)

            'Exclui as inconsistências da integração com o SAJ.
            ExcluirInconsistenciasDaIntegracaoSAJ(pProcesso)

            'Exclui e atualiza a situação das certidões.
            ExcluirCertidoesDoProcesso(pProcesso)

            'Exclui os compromissos referentes ao processo.
            ExcluirCompromissosReferentesAoProcesso(pProcesso)

            'Por último, exclui o processo.
            ExcluirProcesso(pProcesso)

            ' Ano is the year of DataInclusao, or 0 when DataInclusao is Nothing, and Numero is
            ' the process code. ExcluirDoAR and the conversion query use the same pairing; the
            ' query reads YEAR(DTINCLUSAO) as ANO.
            lPeticao = New DRAVIREL.Integracao.Contracts.PeticaoContract() With {.Ano = If(pProcesso.DataInclusao Is Nothing, 0, pProcesso.DataInclusao.Value.Year),
                                                                            .Numero = pProcesso.Codigo}

            ' The remote deletion runs before the commit. If it throws, the catch below also
            ' undoes the local deletes.
            CertidaoDividaAtivaProxy.ExcluirDadosPeticionamento(New List(Of DRAVIREL.Integracao.Contracts.PeticaoContract) From {lPeticao})


            ' Reached only after every deletion step and the remote call have succeeded.
            supCommitTrans()
        Catch lEx As Exception
            ' Rolls back everything this call deleted, then rethrows so the caller still receives
            ' the original message.
            supRollback()
            Throw lEx
        End Try

    End Sub

    ''' <summary>
    ''' Exclui um processo do AR.
    ''' </summary>
    ''' <param name="pProcesso">Processo</param>
    Public Sub ExcluirDoAR(pProcesso As Processo) Implements IProcessoServico.ExcluirDoAR
        ' Acts only on the remote service; no local row is read or changed.
        Dim lPeticao As DRAVIREL.Integracao.Contracts.PeticaoContract

        Try

            lPeticao = New DRAVIREL.Integracao.Contracts.PeticaoContract() With {.Ano = If(pProcesso.DataInclusao Is Nothing, 0, pProcesso.DataInclusao.Value.Year),
                                                                            .Numero = pProcesso.Codigo}
            ' Uses the same year and number pairing as Excluir. If the call fails, supRollback
            ' runs and the exception is rethrown to the caller.
            CertidaoDividaAtivaProxy.ExcluirDadosPeticionamento(New List(Of DRAVIREL.Integracao.Contracts.PeticaoContract) From {lPeticao})

        Catch lEx As Exception
            supRollback()
            Throw lEx
        End Try

    End Sub

    ''' <summary>
    ''' Adiciona um processo
    ''' </summary>
    ''' <param name="pProcesso">Processo</param>
    ''' <returns>Retorna o código do processo adicionado</returns>
    Public Function Adicionar(pProcesso As Processo, pPossuiIntegracaoSAJ As Boolean, pIncluiPessoasDaCdaNoProcesso As Boolean) As Integer Implements IProcessoServico.Adicionar
        ' Steps, in order: classify the process as execução fiscal or not, validate its certidões,
        ' settle the code, reject duplicates, take the SP code, check certidão situations, insert
        ' the row, merge the certidão people, write the people, link the certidões. Validation
        ' failures throw before the INSERT runs.
        Dim lEhExecucaoFiscal As Boolean
        Dim lListaSituacao As String

        ' Assunto counts as 0 when none is informed. A process without an assunto therefore
        ' matches only when the configured assunto is also 0.
        lEhExecucaoFiscal = VerificaSeProcessoEExecucaoFiscal(pProcesso.TipoAcao, pProcesso.Area, If(pProcesso.AssuntoInformado, pProcesso.Assunto.Codigo, 0))

        ' A process that is not execução fiscal may carry a Nothing or empty certidão list, but
        ' never a filled one.
        If Not lEhExecucaoFiscal AndAlso (Not pProcesso.Certidoes Is Nothing AndAlso pProcesso.Certidoes.Count > 0) Then
            Throw New Exception("Não é possível vincular Certidões em processos que não sejam de Execução Fiscal.")
        End If

        ' For an execução fiscal, Certidoes must not be Nothing. The check throws with the year
        ' and number of the first certidão that is already linked to another process that still
        ' counts.
        If lEhExecucaoFiscal AndAlso pProcesso.Certidoes.Count > 0 Then CertidoesEstaoVinculadasAProcesso(pProcesso.Certidoes)

        ' A code of zero or less means a code must be generated, and it is taken from the system
        ' sequence. A code supplied by the caller goes to AtualizaNumeroProcesso instead.
        If pProcesso.Codigo <= 0 Then
            'AO ADICIONAR UM PROCESSO COM CÓDIGO NULO, PEGAR PRÓXIMO CÓDIIGO DA TABELA papramtrosistema
            pProcesso.Codigo = Me.ParametrosSistemaLegadoServico.ObterProximoNumeroSequencia()
        Else
            'SE NÃO FOR NULO, INFORMADO, ATUALIZAR O PROXIMO SEQUENCIAL NA TABELA parametrosistema
            Me.ParametrosSistemaLegadoServico.AtualizaNumeroProcesso(pProcesso.Codigo)
        End If

        ' Runs after the code is settled, so a generated number that already exists is caught as
        ' well. The message asks the user to move the next process number in the system
        ' customization.
        If ExisteProcesso(pProcesso.Codigo) Then
            Throw New ValidationException("Já existe este número de processo. É necessário alterar o próximo processo na Customização do Sistema!")
        End If

        ' A blank distribution number skips this check, so any number of processes may have no
        ' distribution number.
        If Not String.IsNullOrWhiteSpace(pProcesso.NumeroDistribuicao) AndAlso ExisteProcesso(pProcesso.NumeroDistribuicao.ToString()) Then
            Throw New ValidationException("O número de distribuição informado já está vinculado a outro processo.")
        End If

        ' Runs only when the configured default UF is "SP". The year passed is that of
        ' DataInclusao, or 0 when DataInclusao is Nothing. AdicionaProcesso writes this value only
        ' when the process's own UF is also "SP".
        If Me.ParametrosSistemaLegadoServico.ObterUFMunicipioPadrao().Equals("SP") Then
            pProcesso.CodigoProcessoSP = Me.ParametrosSistemaLegadoServico.ObterProximoNumeroSequenciaSP(If(pProcesso.DataInclusao Is Nothing, 0, pProcesso.DataInclusao.Value.Year))
        End If

        If (lEhExecucaoFiscal) Then

            ' A lazy sequence of certidão IDs. It is evaluated when BuscaSituacaoCDA enumerates
            ' it.
            Dim CertidoesDaExecucaoFiscal = pProcesso.Certidoes.Select(Function(x) x.ID)

            ' A non-blank result lists the certidões that cannot join a process, and the whole
            ' addition is refused before anything is inserted. A fresh ControleProgresso instance
            ' is passed for this call.
            lListaSituacao = CertidaoDividaAtivaServico.BuscaSituacaoCDA(CertidoesDaExecucaoFiscal, New ControleProgresso)
            If Not String.IsNullOrWhiteSpace(lListaSituacao) Then
                Throw New Exception($"Alguma CDA informada NÃO poderá fazer parte do processo: {Environment.NewLine} {Environment.NewLine} {lListaSituacao} ")
            End If

        End If

        ' The Processo row is inserted before the people and certidão links, because both of them
        ' reference the process code.
        AdicionaProcesso(pProcesso, pPossuiIntegracaoSAJ)

        ' Merges the certidões' people, both defendants and the default author, into the caller's
        ' list. Codes already in the list are skipped, so caller-supplied entries win.
        If (pIncluiPessoasDaCdaNoProcesso) Then
            ' lReu is the first person who is principal, not a client, has the "Réu" type and
            ' whose Pessoa.TipoPessoa is "Juridica". When such a person exists, they are the only
            ' defendant taken from the certidões.
            Dim lReu = VerificaReuPrincipalPessoaJuridica(pProcesso.Certidoes)
            Dim lEhJuridica As Boolean = (Not lReu Is Nothing)

            For Each lPessoa In ObterPessoasCDA(pProcesso.Certidoes)
                If lEhJuridica Then
                    ' Example: the certidões list A (principal legal-entity Réu), B (another Réu)
                    ' and C (Autor), and none of them is in the list yet. With lReu = A, A passes
                    ' by code match, B fails both tests and is skipped, and C passes as a non-Réu.
                    ' Without such a principal, A, B and C would all be added.
                    If Not pProcesso.PessoasProcesso.Select(Function(x) x.Pessoa.Codigo).Contains(lPessoa.Pessoa.Codigo) _
                         AndAlso (lPessoa.TipoPessoa.Descricao <> "Réu" OrElse lPessoa.Pessoa.Codigo = lReu.Pessoa.Codigo) Then

                        pProcesso.PessoasProcesso.Add(lPessoa)
                    End If
                Else
                    If Not pProcesso.PessoasProcesso.Select(Function(x) x.Pessoa.Codigo).Contains(lPessoa.Pessoa.Codigo) Then
                        pProcesso.PessoasProcesso.Add(lPessoa)
                    End If
                End If
            Next
        End If

        ' AdicionaPessoas deletes the existing PessoaProcesso rows for this code before inserting
        ' the list. The table therefore ends up matching pProcesso.PessoasProcesso.
        AdicionaPessoas(pProcesso)

        ' Linking runs last. When the process has a distribution number, it also moves the linked
        ' certidões to VigenteEmExecucao.
        If lEhExecucaoFiscal Then VincularCertidoesAoProcesso(pProcesso)

        ' The code may differ from the one passed in when it was taken from the sequence.
        ' pProcesso itself also carries the final code.
        Return pProcesso.Codigo
    End Function

    ''' <summary>
    ''' Retorna um Réu Principal de uma lista de pessoas de uma lista de CDAS.
    ''' </summary>
    ''' <param name="pLista">Lista de Certidões</param>
    ''' <returns>PessoaProcesso.</returns>
    Private Function VerificaReuPrincipalPessoaJuridica(pLista As List(Of CertidaoDividaAtiva)) As PessoaProcesso

        ' Rebuilds the people list through ObterPessoasCDA, so the certidão service is queried
        ' again for every certidão. The default author added there has Cliente True and fails the
        ' first test. Returns Nothing when nobody meets all four conditions.
        For Each lPessoaCDA In ObterPessoasCDA(pLista)
            If Not lPessoaCDA.Cliente AndAlso lPessoaCDA.PessoaPrincipal AndAlso lPessoaCDA.Pessoa.TipoPessoa.Equals("Juridica") AndAlso lPessoaCDA.TipoPessoa.Descricao = "Réu" Then
                Return lPessoaCDA
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Atualiza um processo
    ''' </summary>
    ''' <param name="pProcesso">Processo.</param>
    ''' <param name="pPossuiIntegracaoSAJ">Sistema possui integração com SAJ.</param>
    ''' <param name="pIncluiPessoasDaCdaNoProcesso">Inclui as pessoas da CDA no processo.</param>
    Public Function Atualizar(pProcesso As Processo, pPossuiIntegracaoSAJ As Boolean, pIncluiPessoasDaCdaNoProcesso As Boolean) As Integer Implements IProcessoServico.Atualizar
        ' Certidoes must not be Nothing. Links held by this same process are excluded from the
        ' check, so re-saving a process with its own certidões passes.
        If (pProcesso.Certidoes.Count > 0) Then
            CertidoesEstaoVinculadasAProcesso(pProcesso.Certidoes, pProcesso.Codigo)
        End If

        ' The row and its people are rewritten first. RefazVinculoProcessoComCDA then drops and
        ' recreates the certidão links.
        AtualizarDadosProcesso(pProcesso, pPossuiIntegracaoSAJ, pIncluiPessoasDaCdaNoProcesso)
        RefazVinculoProcessoComCDA(pProcesso)

        Return pProcesso.Codigo
    End Function

    ''' <summary>
    ''' Atualiza os dados de um processo
    ''' </summary>
    ''' <param name="pProcesso">Processo</param>
    ''' <returns>Retorna o código do processo atualizado</returns>
    Public Function AtualizarDadosProcesso(pProcesso As Processo, pPossuiIntegracaoSAJ As Boolean, pIncluiPessoasDaCDANoProcesso As Boolean) As Integer Implements IProcessoServico.AtualizarDadosProcesso

        ' The Processo row is rewritten first. The people steps below depend only on the in-memory
        ' lists.
        AtualizarProcesso(pProcesso, pPossuiIntegracaoSAJ)

        If (pIncluiPessoasDaCDANoProcesso) Then

            Dim lListaPessoas As New List(Of PessoaProcesso)

            'pessoas diferentes de autor e réu
            For Each lPessoa As PessoaProcesso In pProcesso.PessoasProcesso
                ' Keeps only the entries whose TipoPessoa code is neither 1 nor 2. Entries with
                ' those two codes are then replaced by the list built from the certidões.
                If ((lPessoa.TipoPessoa.Codigo <> 1) And (lPessoa.TipoPessoa.Codigo <> 2)) Then
                    lListaPessoas.Add(lPessoa)
                End If
            Next

            'limpa lista de pessoas
            pProcesso.PessoasProcesso.Clear()

            'popula com as pessoas que não são réu ou autor
            For Each lPessoa As PessoaProcesso In lListaPessoas
                pProcesso.PessoasProcesso.Add(lPessoa)
            Next

            'preenchimento de réu
            For Each lPessoaCDA In ObterPessoasCDA(pProcesso.Certidoes)
                ' Copies the fields AdicionaPessoas reads (person code, client and principal
                ' flags, type code) plus the person's name. Each new entry points back to this
                ' process.
                pProcesso.PessoasProcesso.Add(New PessoaProcesso() With {
                                           .Pessoa = New Pessoa With {.Codigo = lPessoaCDA.Pessoa.Codigo, .NomeCompleto = lPessoaCDA.Pessoa.NomeCompleto},
                                           .Cliente = lPessoaCDA.Cliente,
                                           .Processo = pProcesso,
                                           .PessoaPrincipal = lPessoaCDA.PessoaPrincipal,
                                           .TipoPessoa = New TipoPessoa() With {.Codigo = lPessoaCDA.TipoPessoa.Codigo}
                                       }
                               )
            Next

        End If

        'Em todos os casos, apago as pessoas, para depois incluir autor e réus novamente
        ExcluirPessoasDoProcesso(pProcesso.Codigo)

        ' AdicionaPessoas also deletes before inserting. Whichever branch ran above, the rows
        ' written equal the list as it stands at this point.
        AdicionaPessoas(pProcesso)

        Return pProcesso.Codigo

    End Function

    ''' <summary>
    ''' Atualiza o vinculo do processo com a CDA
    ''' </summary>
    Private Sub RefazVinculoProcessoComCDA(ByVal pProcesso As Processo)
        'Apaga todas as certidões vinculadas.
        RemoverCertidoes(pProcesso.Codigo)

        'Refaz o vinculo da Processo com as Certidões.
        If pProcesso.Certidoes.Count > 0 Then
            ' The relink re-reads each certidão and, when the process has a distribution number,
            ' moves them to VigenteEmExecucao. With an empty list, the former certidões only get
            ' their situation reset and their links removed.
            VincularCertidoesAoProcesso(pProcesso)
        End If


    End Sub

    ''' <summary>
    ''' Obtém as pessoas de todas as CDAs do processo
    ''' </summary>
    ''' <param name="pCertidoes">Certidões do processo</param>
    ''' <returns>Lista de </returns>
    Private Function ObterPessoasCDA(pCertidoes As IList(Of CertidaoDividaAtiva)) As IEnumerable(Of PessoaProcesso)
        ' Any failure, including the ValidationExceptions thrown inside, is rewrapped as a plain
        ' Exception with a prefixed message. Callers see a single exception type for all of them.
        Try

            ' busco as pessoas de cada uma das CDAs do processo
            ' para evitar adicionar pessoas repetidas no processo uso o CPF/CNPJ como critério
            Dim lPessoasUnaso = New Dictionary(Of String, PessoaProcesso)
            Dim lCodigoIndex As Short = 0

            'CARREGA US DEVEDORES DO PROCESSO

            For Each lCertidao In pCertidoes

                ' People are fetched per certidão, by its year and number.
                Dim lPessoas = Me.CertidaoDividaAtivaServico.ObterPessoas(lCertidao.Ano, lCertidao.Numero)


                ' The principal CPF/CNPJ comes from the first PartePassiva of the first Dados
                ' entry. Any missing link in that chain yields Nothing, and then no person of this
                ' certidão is marked principal by this test. CarregarPessoas and the grouping
                ' methods read the last Dados entry instead.
                Dim lCPFCNPJPrincipalCDA = lCertidao.XML.Dados.FirstOrDefault()?.PartePassiva.FirstOrDefault()?.CpfCnpj.CpfCnpj

                For Each lPessoa In lPessoas
                    ' The dictionary key is the CPF/CNPJ concatenated with the person code. A
                    ' person seen on several certidões is added only once and keeps the principal
                    ' flag computed from the first certidão that listed them.
                    If (Not lPessoasUnaso.ContainsKey(lPessoa.CPFCNPJ & lPessoa.Codigo) OrElse lPessoasUnaso.Values.Where(Function(x) x.Pessoa.Codigo = lPessoa.Codigo).Count() < 0) Then
                        ' Every certidão person enters as a non-client "Réu". The "Réu" TipoPessoa
                        ' is looked up again for each new person.
                        lPessoasUnaso.Add(lPessoa.CPFCNPJ & lPessoa.Codigo, New PessoaProcesso() With {.Pessoa = lPessoa, .TipoPessoa = Me.TipoPessoaServico.ObterPelaDescricao("Réu"), .PessoaPrincipal = (lPessoa.CPFCNPJ = lCPFCNPJPrincipalCDA), .Cliente = False})
                        lCodigoIndex += 1
                    End If
                Next

                'SE AINDA NAO EXISTE PESSOA PRINCIPAL, BUSCO O REU PRINCIPAL DE CADASTRO PARA VINCULAR AO PROCESSO.
                If lPessoasUnaso.Any Then
                    ' After each certidão, if nobody is principal yet, the entry returned by
                    ' FirstOrDefault is promoted. The change sticks because Value refers to the
                    ' stored PessoaProcesso object.
                    If Not lPessoasUnaso.Any(Function(x) x.Value.PessoaPrincipal) Then
                        Dim lPessoaPrincipal = lPessoasUnaso.FirstOrDefault()
                        lPessoaPrincipal.Value.PessoaPrincipal = True
                    End If
                End If

            Next
            ' An empty dictionary after all certidões means no defendants were found. This
            ' ValidationException is then rewrapped by the catch below.
            If lPessoasUnaso.Count <= 0 Then
                Throw New ValidationException("Não foi possível carregar os réus para o processo.")
            Else
                ' The default author must be set in the system parameters. It enters as the
                ' principal client with type "Autor", unless its CPF/CNPJ-plus-code key is already
                ' present among the defendants.
                Dim lAutorPadrao = ParametrosSistemaLegadoServico.ObterAutorPadrao()
                If lAutorPadrao Is Nothing Then
                    Throw New ValidationException("Não foi possível carregar o autor padrão para o processo. Por favor confira os parâmetros do sistema.")
                ElseIf Not lPessoasUnaso.ContainsKey(lAutorPadrao.CPFCNPJ & lAutorPadrao.Codigo) Then
                    lPessoasUnaso.Add(lAutorPadrao.CPFCNPJ & lAutorPadrao.Codigo, New PessoaProcesso With {.Pessoa = lAutorPadrao, .PessoaPrincipal = True, .TipoPessoa = Me.TipoPessoaServico.ObterPelaDescricao("Autor"), .Cliente = True})
                End If
            End If

            'VERIFICA SE EXISTE ALGUMA PESSOA PRINCIPAL
            For Each lCertidao In pCertidoes
                ' Adds a person only while no principal exists yet. The certidão service supplies
                ' that certidão's principal person, who is added as a principal "Réu" when not
                ' already in the dictionary.
                If Not lPessoasUnaso.Any(Function(x) x.Value.PessoaPrincipal) Then
                    Dim lPessoaCertidao = Me.CertidaoDividaAtivaServico.ObterPessoaPrincipal(lCertidao)
                    If Not lPessoaCertidao Is Nothing AndAlso Not lPessoasUnaso.ContainsKey(lPessoaCertidao.CPFCNPJ & lPessoaCertidao.Codigo) Then
                        lPessoasUnaso.Add(lPessoaCertidao.CPFCNPJ & lPessoaCertidao.Codigo, New PessoaProcesso With {.Pessoa = lPessoaCertidao, .TipoPessoa = Me.TipoPessoaServico.ObterPelaDescricao("Réu"), .PessoaPrincipal = True, .Cliente = False})
                    End If
                End If
            Next

            'PREENCHE PESSOAS DA CDA
            Return lPessoasUnaso.Values

        Catch lEx As Exception
            ' Keeps only the inner message text; the original exception is not attached as
            ' InnerException.
            Throw New Exception("Ocorreu um problema ao Obter Pessoas da CDA " & lEx.Message)
        End Try

    End Function

    ''' <summary>
    ''' Carrega os dados de um processo através do código
    ''' </summary>
    ''' <param name="codigoProcesso">Código do processo</param>
    ''' <returns>Retorna um objeto do tipo Processo</returns>
    Public Function CarregarProcesso(ByVal codigoProcesso As Integer) As Processo Implements IProcessoServico.CarregarProcesso
        ' Returns Nothing when no row has this code. Otherwise it fills the process from the row,
        ' then loads its certidões and its people with two further queries.
        Try

            Dim lRetorno As DAORecordset = Nothing

            If Not supConsultaSQL(String.Format("SELECT TOP 1 * FROM Processo WHERE cdProcesso = {0}",
                                                codigoProcesso),
                                  512,
                                  glbDataBaseODBC,
                                  lRetorno) Then
                ' Err is the Visual Basic error object; its Description is appended so the caller
                ' sees the database detail.
                Throw New Exception(String.Format("Erro ao consultar dados do processo. {0}",
                                                   Err.Description))
            End If

            Dim lProcesso As Processo = Nothing

            If Not lRetorno.EOF Then

                lProcesso = PreencheValoresProcesso(lRetorno)
                lProcesso.Certidoes = ObterCertidoesVinculadasAoProcesso(lProcesso.Codigo)
                lProcesso.PessoasProcesso = BuscarPessoasVinculadasAoProcesso(lProcesso.Codigo)

            End If

            ' The recordset is closed in both the found and the not-found case, before returning.
            lRetorno.Close()

            Return lProcesso

        Catch ex As Exception

            ' Keeps only the message. The exception thrown above for a failed query is rewrapped
            ' here as well.
            Throw New Exception("Ocorreu um problema ao Carregar Processo: " & ex.Message)

        End Try
    End Function

    ''' <summary>
    ''' Carrega os dados de um processo através do número de distribuição
    ''' </summary>
    ''' <param name="NumeroDistribuicao">Número de Distribuição</param>
    ''' <returns>Retorna um objeto do tipo Processo</returns>
    Public Function CarregarProcessoPorDistribuicao(ByVal NumeroDistribuicao As String) As Processo Implements IProcessoServico.CarregarProcessoPorDistribuicao
        ' Same flow as CarregarProcesso, keyed by distribution number, with apostrophes doubled
        ' before quoting. TOP 1 returns a single row even when several processes share the number.
        Try

            Dim lRetorno As DAORecordset = Nothing

            If Not supConsultaSQL(String.Format("SELECT TOP 1 * FROM Processo WHERE nrDistribuicao = '{0}'",
                                                                                    supDuplicaApostrofo(NumeroDistribuicao)),
                                  512,
                                  glbDataBaseODBC,
                                  lRetorno) Then
                Throw New Exception(String.Format("Erro ao consultar dados do processo. {0}",
                                                   Err.Description))
            End If

            Dim lProcesso As Processo = Nothing

            If Not lRetorno.EOF Then

                lProcesso = PreencheValoresProcesso(lRetorno)
                lProcesso.Certidoes = ObterCertidoesVinculadasAoProcesso(lProcesso.Codigo)
                lProcesso.PessoasProcesso = BuscarPessoasVinculadasAoProcesso(lProcesso.Codigo)

            End If

            lRetorno.Close()

            Return lProcesso

        Catch ex As Exception

            Throw New Exception("Ocorreu um problema ao Carregar Processo: " & ex.Message)

        End Try
    End Function


    ''' <summary>
    ''' Obtém as certidões de dívida ativa
    ''' </summary>
    ''' <param name="pCodigoProcesso">Código do Processo</param>
    ''' <returns>Retorna as certidões</returns>
    Public Function ObterCertidoesVinculadasAoProcesso(pCodigoProcesso As Integer) As IEnumerable(Of CertidaoDividaAtiva) Implements IProcessoServico.ObterCertidoesVinculadasAoProcesso
        ' Returns an empty list when no certidão is linked to the process.
        Dim lRetorno As DAORecordset = Nothing
        Dim lListaCertidao As New List(Of CertidaoDividaAtiva)

        Try

            ' The XML column is cast through NVARCHAR(MAX) to TEXT before it is read. Each row's
            ' text is then deserialized into CertidaoDividaAtivaXML.
            If Not supConsultaSQL(String.Format("SELECT C.ID ID_CDA,
                                            C.ANO, 
                                            C.NUMERO,
                                            CAST(CAST(C.XML_CDA AS NVARCHAR(MAX)) AS TEXT) XML_CDA,
                                            C.VALOR_TOTAL,
                                            C.DATA_GERACAO,
                                            C.DATA_ATUALIZACAO,
                                            C.SITUACAO,
                                            C.NR_VERSAO,
                                            C.VALOR_UFIR
                                 FROM       CERTIDAO_DIVIDA_ATIVA_PROCESSO CP LEFT JOIN 
                                            CERTIDAO_DIVIDA_ATIVA C ON C.ID = CP.ID_CERTIDAO_DIVIDA_ATIVA
                                 WHERE      CP.ID_PROCESSO_CDPROCESSO = {0}",
                                            pCodigoProcesso),
                                 512, glbDataBaseODBC, lRetorno) Then

                Throw New Exception("Não foi possível carregar as Certidões de Dívida Ativa vínculadas ao Processo.")
            End If

            Do While Not lRetorno.EOF

                ' Situacao is mapped from its stored value with GetByValue. The other fields are
                ' assigned straight from the recordset through implicit conversion.
                lListaCertidao.Add(New CertidaoDividaAtiva() With {.ID = lRetorno("ID_CDA").Value,
                                                                   .Ano = lRetorno("ANO").Value,
                                                                   .Numero = lRetorno("NUMERO").Value,
                                                                   .DataAtualizacao = lRetorno("DATA_ATUALIZACAO").Value,
                                                                   .DataGeracao = lRetorno("DATA_GERACAO").Value,
                                                                   .NumeroVersao = lRetorno("NR_VERSAO").Value,
                                                                   .Situacao = GetByValue(Of CertidaoDividaAtivaSituacao)(lRetorno("SITUACAO").Value),
                                                                   .XML = lRetorno("XML_CDA").Value.ToString.DeserializeXml(Of CertidaoDividaAtivaXML)(),
                                                                   .ValorTotal = lRetorno("VALOR_TOTAL").Value,
                                                                   .ValorUfir = lRetorno("VALOR_UFIR").Value
                                                                   }
                                  )

                lRetorno.MoveNext()
            Loop

            lRetorno.Close()

            Return lListaCertidao

        Catch ex As Exception
            ' The process code is put in the message, so a failure inside a loop over many
            ' processes can be traced to one process.
            Throw New Exception("Problema ao Obter Certidões do Processo: " & pCodigoProcesso & " - " & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Gera os processos em lote a partir das certidões de dívida ativa informadas
    ''' </summary>
    ''' <param name="parametros">Parâmetros de geração do processo</param>
    ''' <param name="listaCertidoes">Lista de Certidões de Dívida Ativa</param>
    ''' <param name="controleProgresso">Indicador de progresso</param>
    ''' <returns>Retorna o resultado da geração de cada processo</returns>
    Public Function GerarProcessoEmLote(parametros As DTOParametrosGeracaoProcesso, listaCertidoes As IList(Of CertidaoDividaAtiva), controleProgresso As ControleProgresso) As IEnumerable(Of DTOResultadoGeracaoProcessoLote) Implements IProcessoServico.GerarProcessoEmLote
        ' Flow: validate the input, show progress, check the process sequence, build the processes
        ' for the chosen grouping, then insert them all in one transaction. Problems with a single
        ' process are recorded in the result list and do not stop the batch. Only errors outside
        ' the loop roll back and rethrow.
        Dim lResultado As List(Of DTOResultadoGeracaoProcessoLote)
        Dim lProcessos As IList(Of Processo)
        Dim lResultadoProcesso As DTOResultadoGeracaoProcessoLote
        Dim lContador As Integer

        Try

            lResultado = New List(Of DTOResultadoGeracaoProcessoLote)

            ' Thrown inside the Try. The catch below therefore runs supRollback and hides the
            ' progress control before rethrowing.
            If listaCertidoes.Count <= 0 Then
                Throw New ValidationException("Informe pelo menos uma Certidão de Dívida Ativa para a geração dos processos.")
            End If

            ' The control is cast to System.Windows.Forms.Control so it can be shown. Whatever is
            ' passed in, or created here, must be a Windows Forms control.
            If controleProgresso Is Nothing Then
                controleProgresso = New ControleProgresso()
            End If

            controleProgresso.TipoControle = TipoControleProgresso.Visual
            DirectCast(controleProgresso, System.Windows.Forms.Control).Show()

            ' Throws when the stored next process number is below the highest existing code. That
            ' blocks the whole batch before any process is built.
            VerificaProcessoCustomizacao()

            controleProgresso.Informacao = "Gerando processos..."

            lProcessos = Nothing

            ' A TipoAgrupamento not listed here leaves lProcessos as Nothing. Reading its Count
            ' below then throws, and the catch handles it.
            Select Case parametros.TipoAgrupamento
                Case TipoAgrupamento.SemAgrupamento
                    lProcessos = MontaProcessosSemAgrupamento(parametros, listaCertidoes)
                Case TipoAgrupamento.PorPessoa
                    lProcessos = MontaProcessosAgrupandoPorPessoa(parametros, listaCertidoes)
                Case TipoAgrupamento.PorPessoaECadastro
                    lProcessos = MontaProcessosAgrupandoPorPessoaECadastro(parametros, listaCertidoes)
            End Select

            lResultadoProcesso = Nothing
            lContador = 0

            controleProgresso.ValorMaximo = lProcessos.Count
            controleProgresso.TipoControle = TipoControleProgresso.Tradicional
            controleProgresso.Informacao = "Gravando processos..."
            ' With ValorIncremento 1000, the counter in the Finally block advances the bar once
            ' every 1000 processes. For example, 2500 processes produce two increments.
            controleProgresso.ValorIncremento = 1000

            ' One transaction covers the whole batch. A process that fails is recorded and
            ' skipped, and the final commit covers everything written for the others.
            supBeginTrans()

            For Each lProcesso In lProcessos
                lResultadoProcesso = New DTOResultadoGeracaoProcessoLote()

                Try

                    ' Refreshes the certidões of this process. Any result with a non-blank Excecao
                    ' aborts this process only.
                    Dim lCertidoesComErro = Me.CertidaoDividaAtivaServico.AtualizarCDA(lProcesso.Certidoes.Select(Function(x) x.ID), controleProgresso) _
                                                                         .Where(Function(x) Not String.IsNullOrWhiteSpace(x.Excecao))

                    If lCertidoesComErro.Count() > 0 Then
                        ' The message lists the failing certidões as Ano/Numero pairs joined by ",
                        ' ", then a blank line, then each error text on its own line.
                        Throw New Exception(String.Format("Ocorreu um problema ao atualizar a(s) certidão(ões) {0}.{1}{2}{3}",
                                                          String.Join(", ", lCertidoesComErro.Select(Function(x) String.Format("{0}/{1}", x.Ano, x.Numero))),
                                                          Environment.NewLine,
                                                          Environment.NewLine,
                                                          String.Join(Environment.NewLine, lCertidoesComErro.Select(Function(x) x.Excecao))))
                    End If

                    ' The Decimal ValorCausa is converted to Double for comparison with
                    ' ValorMinimo. A process below the minimum is recorded as an error and never
                    ' inserted.
                    If Convert.ToDouble(lProcesso.ValorCausa) >= parametros.ValorMinimo Then
                        ' Adicionar runs with the certidão people merged in. It assigns the code
                        ' early, so a later failure inside it still leaves that code on lProcesso.
                        lProcesso.Codigo = Adicionar(lProcesso, parametros.IntegraSAJ, True)
                    Else
                        lResultadoProcesso.HasException = True
                        lResultadoProcesso.Excecao = "O valor da causa é inferior ao valor mínimo informado."
                    End If

                Catch ex As Exception
                    lResultadoProcesso.HasException = True
                    lResultadoProcesso.Excecao = ex.Message
                Finally
                    ' Runs on success and on failure alike. Every process gets exactly one result
                    ' entry, with its certidões and whatever Codigo it holds at that moment.
                    lContador += 1
                    If lContador = 1000 Then
                        lContador = 0
                        controleProgresso.Incrementar()
                    End If

                    lResultadoProcesso.CodigoProcesso = lProcesso.Codigo
                    lResultadoProcesso.Certidoes = lProcesso.Certidoes
                    lResultado.Add(lResultadoProcesso)
                End Try
            Next

            ' The commit comes before the progress control is closed.
            supCommitTrans()
            controleProgresso.Fechar()

            Return lResultado

        Catch ex As Exception
            ' Reached only by failures outside the per-process try. The rollback discards every
            ' process already inserted in this batch.
            supRollback()
            controleProgresso?.Ocultar()
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Verifica se o processo possui relação com Execução Fiscal
    ''' </summary>
    ''' <param name="pTipoAcao">Tipo Ação</param>
    ''' <param name="pArea">Área</param>
    ''' <param name="pAssunto">Assunto</param>
    ''' <returns>Retorna um valor booleano com o resultado da verificação</returns>
    Public Function VerificaSeProcessoEExecucaoFiscal(pTipoAcao As Integer, pArea As Integer, pAssunto As Integer) As Boolean Implements IProcessoServico.VerificaSeProcessoEExecucaoFiscal

        ' The parameters are read on every call, and all three values must match. Example: with
        ' configured Area 3, Assunto 10 and TipoAcao 5, the call (5, 3, 10) returns True while (5,
        ' 3, 0) returns False.
        Dim parametros As ParametrosExecucaoFiscal = Me.ParametrosSistemaLegadoServico.ObterParametrosExecucaoFiscal()
        Return parametros.Area = pArea AndAlso parametros.Assunto = pAssunto AndAlso parametros.TipoAcao = pTipoAcao

    End Function

    ''' <summary>
    ''' Obtém a lista de compromissos de um processo pelo código do processo.
    ''' </summary>
    ''' <param name="pCodigoProcesso">Código do processo.</param>
    Public Function ObterAgendaPeloCodigoDoProcesso(pCodigoProcesso As Integer) As IEnumerable(Of Agenda) Implements IProcessoServico.ObterAgendaPeloCodigoDoProcesso
        ' Returns every Agenda row that carries this process code, mapped one object per row.
        Dim lComando As String = String.Format("SELECT * FROM Agenda WHERE cdProcesso = {0}", pCodigoProcesso)
        Dim lAgendas As List(Of Agenda) = Nothing
        Dim lResultado As DAORecordset = Nothing
        Dim lAgenda As Agenda = Nothing

        If Not supConsultaSQL(lComando, 512, glbDataBaseODBC, lResultado) Then
            ' When the error object carries a description, it is added to the message. Otherwise
            ' the generic message below is thrown.
            If Not Err() Is Nothing AndAlso Not String.IsNullOrWhiteSpace(Err().Description) Then
                Throw New Exception(String.Format("Ocorreu um problema ao consultar os compromissos vinculados ao processo.{0}Detalhes: {1}.", Environment.NewLine, Err().Description))
            End If

            Throw New Exception("Ocorreu um problema ao consultar os compromissos vinculados ao processo.")
        End If

        lAgendas = New List(Of Agenda)

        While Not lResultado.EOF
            ' An optional column becomes Nothing when the field is missing or its text is blank.
            ' Baixado is True only for "S".
            lAgenda = New Agenda() With {
                .Codigo = lResultado("cdAgenda").Value,
                .DataCompromisso = lResultado("dtCompromisso").Value,
                .DescricaoCompromisso = lResultado("dsCompromisso").Value,
                .TipoCompromisso = lResultado("inTipoCompromisso").Value,
                .CodigoPessoa = lResultado("cdPessoa").Value,
                .CodigoProcesso = If(lResultado("cdProcesso") Is Nothing OrElse String.IsNullOrWhiteSpace(lResultado("cdProcesso").Value.ToString()), Nothing, lResultado("cdProcesso").Value),
                .Baixado = If(lResultado("InBaixado") Is Nothing OrElse String.IsNullOrWhiteSpace(lResultado("InBaixado").Value.ToString()), Nothing, lResultado("InBaixado").Value = "S"),
                .CodigoTipoCompromisso = If(lResultado("cdTipoCompromisso") Is Nothing OrElse String.IsNullOrWhiteSpace(lResultado("cdTipoCompromisso").Value.ToString()), Nothing, lResultado("cdTipoCompromisso").Value),
                .CodigoCompromisso = If(lResultado("cdCompromisso") Is Nothing OrElse String.IsNullOrWhiteSpace(lResultado("cdCompromisso").Value.ToString()), Nothing, lResultado("cdCompromisso").Value)
            }

            lAgendas.Add(lAgenda)

            lResultado.MoveNext()

        End While

        ' Closed once every row has been read. A process with no compromissos yields an empty
        ' list.
        lResultado.Close()

        Return lAgendas

    End Function

    ''' <summary>
    ''' Obtém a lista de processos do GarmeTix AR
    ''' </summary>
    ''' <param name="pFiltroPeticao">Filtro dos processo</param>
    Public Function ConsultarPeticoesAR(pFiltroPeticao As DTOFiltroImportacaoProcesso) As IList(Of Processo) Implements IProcessoServico.ConsultarPeticoesAR
        ' Maps the filter ranges one-to-one onto the petition filter, then turns each returned
        ' petition into a lightweight Processo. Nothing is written locally.
        Dim lFiltro As DRAVIREL.Integracao.Contracts.FiltrosPeticaoContract
        Dim lResultado As New List(Of Processo)

        lFiltro = New DRAVIREL.Integracao.Contracts.FiltrosPeticaoContract() With {.AnoInicial = pFiltroPeticao.AnoProcessoInicial,
                                                                                .AnoFinal = pFiltroPeticao.AnoProcessoFinal,
                                                                                .NumeroInicial = pFiltroPeticao.NumeroProcessoInicial,
                                                                                .NumeroFinal = pFiltroPeticao.NumeroProcessoFinal,
                                                                                .NumeroDistribuicaoInicial = pFiltroPeticao.NumeroDistribuicaoInicial,
                                                                                .NumeroDistribuicaoFinal = pFiltroPeticao.NumeroDistribuicaoFinal,
                                                                                .DataDistribuicaoInicial = pFiltroPeticao.DataDistribuicaoInicial,
                                                                                .DataDistribuicaoFinal = pFiltroPeticao.DataDistribuicaoFinal
        }

        For Each lPeticao In PeticaoProxy.Consultar(lFiltro)
            ' Codigo takes the petition number and AnoExercicio the petition year. The import uses
            ' the same pairing, so results can be matched.
            lResultado.Add(New Processo() With {.ID = lPeticao.ID,
                                            .AnoExercicio = lPeticao.Ano,
                                            .Codigo = lPeticao.Numero,
                                            .NumeroDistribuicao = lPeticao.NumeroProcessoDistribuicao,
                                            .DataDistribuicao = lPeticao.DataAjuizamento
                           }
            )
        Next

        Return lResultado

    End Function

    ''' <summary>
    ''' Importa os processos do GARMETIX AR
    ''' </summary>
    ''' <param name="ids">Lista com os ids dos processos</param>
    ''' <param name="controleProgresso">Indicador de progresso</param>
    Public Function ImportarPeticoesAR(ids As IEnumerable(Of Integer), cdArea As Integer, cdTipoAcao As Integer, cdAssunto As Integer, cdOrgao As Integer, controleProgresso As ControleProgresso) As IList(Of DTOResultadoImportacaoPeticao) Implements IProcessoServico.ImportarPeticoesAR
        ' Each petition is imported in its own transaction. A failure rolls back only that
        ' petition and is recorded, and the loop goes on. Errors outside the loop show a message
        ' box and return Nothing instead of throwing.
        Dim lProcesso As Processo
        Dim lResultado As List(Of DTOResultadoImportacaoPeticao)
        Dim lResultadoProcesso As DTOResultadoImportacaoPeticao
        Dim lPeticao As DRAVIREL.Integracao.Contracts.PeticaoContract
        Dim lCodigoAdvogado As Integer
        Dim lAdvogado As Pessoa

        Try

            lResultado = New List(Of DTOResultadoImportacaoPeticao)
            controleProgresso.Informacao = "Importando processos do GARMETIX AR"
            controleProgresso.TipoControle = TipoControleProgresso.Tradicional
            ' The progress maximum is the number of IDs. The bar is advanced once per petition,
            ' whether or not the import succeeded.
            controleProgresso.ValorMaximo = ids.Count

            For Each lIdPeticao In ids
                lResultadoProcesso = New DTOResultadoImportacaoPeticao()

                Try

                    ' Fetched before the transaction, so the result entry can show the year,
                    ' number and distribution data even when the import then fails.
                    lPeticao = PeticaoProxy.Obter(lIdPeticao)

                    lResultadoProcesso.Ano = lPeticao.Ano
                    lResultadoProcesso.Numero = lPeticao.Numero
                    lResultadoProcesso.NumeroDistribuicao = lPeticao.NumeroProcessoDistribuicao
                    ' DataAjuizamento must have a value. Otherwise .Value throws, and the petition
                    ' is recorded as failed.
                    lResultadoProcesso.DataDistribuicao = lPeticao.DataAjuizamento.Value

                    supBeginTrans()

                    ' The process Codigo is the petition number. The existence check right after
                    ' this therefore detects petitions that were already imported.
                    lProcesso = PreecherProcesso(lPeticao, cdArea, cdTipoAcao, cdAssunto)

                    If ExisteProcesso(lPeticao.Numero) Then
                        Throw New Exception(String.Format("Já existe um processo cadastrado com o número {0}.", lPeticao.Numero))
                    End If

                    ' Inserted with SAJ integration off, so nivel de sigilo and prioridade are
                    ' written as NULL.
                    AdicionaProcesso(lProcesso, False)

                    ' The certidões are added first, so that VincularCertidoesAoProcesso can
                    ' re-read each one by year and number and get its ID.
                    AdicionarCertidoes(lProcesso)
                    VincularCertidoesAoProcesso(lProcesso)

                    ' People come from the certidão XML plus the default author. The lawyer may be
                    ' added next.
                    lProcesso.PessoasProcesso = CarregarPessoas(lProcesso)

                    ' The lawyer is looked up by OAB registration. He is added as principal
                    ' "Advogado Autor" only when found and when no listed person shares his
                    ' CPF/CNPJ.
                    If Not String.IsNullOrEmpty(lPeticao.IncricaoOAB) Then
                        lCodigoAdvogado = AdvogadoServico.ObterCodigoPessoa(lPeticao.IncricaoOAB)
                        If lCodigoAdvogado > 0 Then
                            lAdvogado = PessoaServico.ObterPeloCodigo(lCodigoAdvogado)
                            If Not lAdvogado Is Nothing AndAlso Not lProcesso.PessoasProcesso.Any(Function(x) lAdvogado.CPFCNPJ.Equals(x.Pessoa.CPFCNPJ)) Then
                                lProcesso.PessoasProcesso.Add(New PessoaProcesso() With {.Pessoa = lAdvogado,
                                                          .Cliente = False,
                                                          .PessoaPrincipal = True,
                                                          .TipoPessoa = TipoPessoaServico.ObterPelaDescricao("Advogado Autor")
                                                          })

                            End If
                        End If
                    End If

                    ' Written only after the lawyer check, so the inserted rows include him.
                    AdicionaPessoas(lProcesso)
                    ' The petition is marked as integrated before the commit. If that remote call
                    ' throws, the local inserts for this petition are rolled back.
                    PeticaoProxy.AtualizarPeticaoIntegrada(lIdPeticao)
                    supCommitTrans()

                Catch ex As Exception
                    lResultadoProcesso.HasException = True
                    lResultadoProcesso.Excecao = ex.Message
                    supRollback()
                End Try

                lResultado.Add(lResultadoProcesso)
                controleProgresso.Incrementar()
            Next

            Return lResultado
        Catch ext As Exception
            ' An outer error ends the import with a message box. The results already gathered are
            ' not returned, because the method returns Nothing.
            LannoLia.modTALMERIA.supSMsgBox(ext.Message, vbCritical)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Carrega as pessoas
    ''' </summary>
    ''' <param name="processo">Processo</param>
    ''' <returns>Retorna a lista de pessoas</returns>
    Private Function CarregarPessoas(processo As Processo) As IList(Of PessoaProcesso)
        ' Defendants are deduplicated by CPF/CNPJ across all certidões. ObterPessoasCDA, by
        ' contrast, keys on CPF/CNPJ plus person code.
        Dim lPessoasUnaso = New List(Of PessoaProcesso)

        For Each lCertidao In processo.Certidoes
            ' The principal CPF/CNPJ comes from the first PartePassiva of the last Dados entry.
            ' The PartePassiva list of that same entry is what gets fetched or imported below.
            Dim lCPFCNPJPrincipalCDA = lCertidao.XML.Dados.LastOrDefault()?.PartePassiva.FirstOrDefault()?.CpfCnpj.CpfCnpj

            For Each lPessoa In Me.CertidaoDividaAtivaServico.ObterOuImportarPessoasCDA(lCertidao.XML.Dados.LastOrDefault()?.PartePassiva, lCertidao.DataAtualizacao)
                ' The first certidão that lists a CPF/CNPJ decides that person's principal flag.
                If Not lPessoasUnaso.Any(Function(x) lPessoa.CPFCNPJ.Equals(x.Pessoa.CPFCNPJ)) Then
                    lPessoasUnaso.Add(New PessoaProcesso() With {.Pessoa = lPessoa,
                                                       .PessoaPrincipal = lPessoa.CPFCNPJ.Equals(lCPFCNPJPrincipalCDA),
                                                       .TipoPessoa = Me.TipoPessoaServico.ObterPelaDescricao("Réu"),
                                                       .Cliente = False
                                                   }
                                 )
                End If
            Next
        Next

        'ADICIONA O AUTOR PADRÃO
        Dim lAutor = Me.ParametrosSistemaLegadoServico.ObterAutorPadrao()
        ' The default author must be configured. It is added as the principal client unless a
        ' defendant already has its CPF/CNPJ.
        Dim lTipoPessoaAutor = Me.TipoPessoaServico.ObterPelaDescricao("Autor")
        If Not lPessoasUnaso.Any(Function(x) lAutor.CPFCNPJ.Equals(x.Pessoa.CPFCNPJ)) Then
            lPessoasUnaso.Add(New PessoaProcesso() With {.Pessoa = lAutor,
                                            .TipoPessoa = lTipoPessoaAutor,
                                            .Cliente = True,
                                            .PessoaPrincipal = True}
                                      )
        End If

        ' RETORNA TODAS AS PESSOAS ENCONTRADAS PELO CPFCNPJ
        Return lPessoasUnaso
    End Function

    ''' <summary>
    ''' Exclui as pessoas vinculadas ao processo.
    ''' </summary>
    ''' <param name="pCodigoProcesso">Código do Processo</param>
    Public Sub ExcluirPessoasDoProcesso(pCodigoProcesso As Integer) Implements IProcessoServico.ExcluirPessoasDoProcesso

        ' Deletes every PessoaProcesso row of the code. AdicionaPessoas relies on this to replace
        ' the whole list.
        If Not supExecutaSQL(String.Format("DELETE FROM PessoaProcesso WHERE cdProcesso = {0}",
                                           pCodigoProcesso), 512, glbDataBaseODBC) Then
            If Not Err() Is Nothing AndAlso Not String.IsNullOrWhiteSpace(Err().Description) Then
                Throw New Exception(String.Format("Ocorreu um problema ao excluir as pessoas do processo. {0}Detalhes: {1}", Environment.NewLine, Err().Description))
            Else
                Throw New Exception("Ocorreu um problema ao excluir as pessoas do processo.")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Exclui o vínculo do processo com as pessoas do tipo réu que possuem CPF/CNPJ zerado.
    ''' </summary>
    ''' <param name="pCodigoProcesso">Código do Processo</param>
    Public Sub ExcluirVinculoProcessoPessoaTipoReuComCPFZerado(pCodigoProcesso As Integer) Implements IProcessoServico.ExcluirVinculoProcessoPessoaTipoReuComCPFZerado

        ' Removes only defendant links (inTipoPessoa 2) to people whose nrCNPJCPF is 0. It acts
        ' only when the process has at least one certidão link.
        If Not supExecutaSQL(String.Format("DELETE  PP 
                    FROM    PESSOAPROCESSO PP
                            INNER JOIN PESSOA P 
                                ON PP.cdPessoa = P.cdPessoa     
                    WHERE   EXISTS (
                                SELECT  TOP 1 1 
                                FROM    CERTIDAO_DIVIDA_ATIVA_PROCESSO CDAP
                                WHERE   CDAP.ID_PROCESSO_CDPROCESSO = PP.cdProcesso
                            )
                            AND P.nrCNPJCPF = 0
                            AND PP.inTipoPessoa = 2
                            AND PP.cdProcesso = {0}", pCodigoProcesso), 512, glbDataBaseODBC) Then
            Throw New Exception("Não foi possível desvincular as pessoas do tipo réu ao processo.")
        End If

    End Sub

    ''' <summary>
    ''' Adiciona uma pessoa do tipo réu ao processo.
    ''' </summary>
    ''' <param name="codigoProcesso">Código do Processo</param>
    ''' <param name="codigoPessoa">Código da Pessoa</param>
    Public Sub AdicionaReusNoProcesso(codigoProcesso As Integer, codigoPessoa As Integer) Implements IProcessoServico.AdicionaReusNoProcesso

        ' Zero codes are rejected before any query. Other values, including negative ones, go on
        ' to the INSERT.
        If codigoProcesso = 0 Then
            Throw New Exception("Não foi possível criar o vínculo da pessoa com o processo. Processo inválido.")
        End If

        If codigoPessoa = 0 Then
            Throw New Exception("Não foi possível criar o vínculo da pessoa com o processo. Código da pessoa inválido.")
        End If

        ' Creates a type 2 link with inCliente NULL. IdentificaPessoaPrincipal makes it principal
        ' only when the process has no defendant yet, so the first defendant added becomes the
        ' principal one.
        If Not supExecutaSQL(String.Format("INSERT INTO PessoaProcesso (cdProcesso, cdPessoa, inTipoPessoa, inPrincipalPessoa, inCliente) VALUES (
        {0},{1},2,'{2}', NULL)", codigoProcesso, codigoPessoa, IdentificaPessoaPrincipal(codigoProcesso)), 512, glbDataBaseODBC) Then
            Throw New Exception("Erro ao vincular os réus do processo.")
        End If

    End Sub

    ''' <summary>
    ''' Obtém a lista de processos ativos vinculados a um procurador.
    ''' </summary>
    ''' <param name="codigoPessoa">Código da Pessoa</param>
    ''' <returns>Lista de Processos</returns>
    Public Function ObterListaProcessosAtivosDoProcurador(codigoPessoa As Integer) As IEnumerable(Of Processo) Implements IProcessoServico.ObterListaProcessosAtivosDoProcurador

        ' Joins through PessoaProcesso, so a process appears once per link row of this person.
        ' Certidões are loaded for each process; people are not.
        If codigoPessoa = 0 Then
            Throw New Exception("Não foi possível obter a lista de processos do procurador. Código da pessoa inválido.")
        End If

        Try
            Dim lProcesso As Processo
            Dim lListaProcessos As New List(Of Processo)
            Dim lRetorno As DAORecordset = Nothing

            If Not supConsultaSQL(String.Format("SELECT  PR.* 
                        FROM    Processo PR                    
                                INNER JOIN PessoaProcesso PP 
                                    ON  PR.cdProcesso = PP.cdProcesso
                                        AND PR.inSituacaoProcesso = 'A'
                        WHERE   PP.cdPessoa = {0}
                        ORDER BY    PR.cdProcesso", codigoPessoa), 512, glbDataBaseODBC, lRetorno) Then
                Throw New Exception("Ocorreu um erro ao acessar o banco de dados no momento de buscar os processos do procurador.")
            End If

            Do While Not lRetorno.EOF
                lProcesso = PreencheValoresProcesso(lRetorno)
                lProcesso.Certidoes = ObterCertidoesVinculadasAoProcesso(lProcesso.Codigo)
                lListaProcessos.Add(lProcesso)
                lRetorno.MoveNext()
            Loop

            Return lListaProcessos

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Obtém os códigos dos processos ativos que possuem certidões vinculadas.
    ''' </summary>
    ''' <returns>Lista de códigos de processos</returns>
    Public Function ObterListaCodigoProcessosAtivos() As IEnumerable(Of Integer) Implements IProcessoServico.ObterListaCodigoProcessosAtivos
        Dim lListaCodigos As New List(Of Integer)

        Try
            ' There is no DISTINCT, so a code repeats once per linked certidão. A process with
            ' three certidões appears three times.
            Dim lComando As String = "SELECT PR.cdProcesso
                    FROM Processo PR  
                    INNER JOIN CERTIDAO_DIVIDA_ATIVA_PROCESSO CDAPR ON
                    CDAPR.ID_PROCESSO_CDPROCESSO = PR.cdProcesso 
                    WHERE PR.inSituacaoProcesso = 'A'                    
                    ORDER BY PR.cdProcesso"
            Dim lRetorno As DAORecordset = Nothing

            If Not supConsultaSQL(lComando, 512, glbDataBaseODBC, lRetorno) Then
                Throw New Exception("Ocorreu um erro ao acessar o banco de dados no momento de buscar os processos.")
            End If

            Do While Not lRetorno.EOF
                lListaCodigos.Add(CInt(lRetorno("cdProcesso").Value))
                lRetorno.MoveNext()
            Loop

            Return lListaCodigos

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Obtém os processos ativos com suas certidões e pessoas.
    ''' </summary>
    ''' <returns>Lista de Processos</returns>
    Public Function ObterListaProcessosAtivosCompleto() As IEnumerable(Of Processo) Implements IProcessoServico.ObterListaProcessosAtivosCompleto
        ' Three bulk queries replace per-process lookups: the processes, their certidões and their
        ' people are each read once and then matched in memory by code.
        Try
            ' This returns one Processo object per active process with linked certidões, and each
            ' later receives the full certidão and people lists for its code.
            Dim lComando As String = "SELECT PR.*
                    FROM Processo PR  
                    INNER JOIN (SELECT DISTINCT ID_PROCESSO_CDPROCESSO FROM CERTIDAO_DIVIDA_ATIVA_PROCESSO) CDAPR ON
                    CDAPR.ID_PROCESSO_CDPROCESSO = PR.cdProcesso 
                    WHERE PR.inSituacaoProcesso = 'A'                    
                    ORDER BY PR.cdProcesso"
            Dim lRetorno As DAORecordset = Nothing

            If Not supConsultaSQL(lComando, 512, glbDataBaseODBC, lRetorno) Then
                Throw New Exception("Ocorreu um erro ao acessar o banco de dados no momento de buscar os processos.")
            End If

            Dim lListaProcessos As New List(Of Processo)
            Dim lProcesso As New Processo

            Do While Not lRetorno.EOF
                lProcesso = PreencheValoresProcesso(lRetorno)
                lListaProcessos.Add(lProcesso)
                lRetorno.MoveNext()
            Loop

            ' Both lists cover every active process, and each process then scans them for its own
            ' code.
            Dim lCertidoes = ObterListaCDAProcessos()
            Dim lPessoas = ObterPessoasProcessos()

            lListaProcessos.ForEach(Sub(x)
                                        ' Each certidão from ObterListaCDAProcessos carries
                                        ' exactly one Processo, holding the code from its link
                                        ' row, so FirstOrDefault() identifies its process. A
                                        ' certidão linked to two processes arrives as two separate
                                        ' objects.
                                        x.Certidoes = lCertidoes.Where(Function(y) y.Processos.FirstOrDefault().Codigo = x.Codigo).ToList()
                                        x.PessoasProcesso = lPessoas.Where(Function(z) z.Processo.Codigo = x.Codigo).ToList()
                                    End Sub)

            Return lListaProcessos

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Calcula o valor de sucumbência de acordo com o tipo de ação e a área.
    ''' </summary>
    ''' <param name="pValorCausa">Valor da causa</param>
    ''' <param name="pCodigoArea">Código da Área</param>
    ''' <param name="pCodigoTipoAcao">Código do Tipo de Ação</param>
    ''' <returns>Valor da sucumbência</returns>
    Public Function SucumbenciaPorTipoAcaoEArea(pValorCausa As Decimal, pCodigoArea As Integer, pCodigoTipoAcao As Integer) As Decimal Implements IProcessoServico.SucumbenciaPorTipoAcaoEArea
        ' Public entry point to the private calculation. Returns 0 when the tipo de ação is not
        ' found in the area.
        Return CalcularValorSucumbencia(pValorCausa, pCodigoArea, pCodigoTipoAcao)
    End Function

#End Region

#Region "Métodos Privados"
    ''' <summary>
    ''' Obtém as certidões vinculadas aos processos ativos.
    ''' </summary>
    ''' <returns>Lista de Certidões de Dívida Ativa</returns>
    Private Function ObterListaCDAProcessos() As IEnumerable(Of CertidaoDividaAtiva)
        Try
            ' The inner joins restrict the result to certidões linked to active processes, with
            ' one row per link.
            Dim lComando As String = "SELECT 
                    PR.cdProcesso 
                    , CDA.ID
                    , CDA.ANO
                    , CDA.NUMERO
                    , CAST( CAST( CDA.XML_CDA as NVARCHAR(MAX) ) AS TEXT ) AS XML_CDA
                    , CDA.VALOR_TOTAL
                    , CDA.DATA_GERACAO
                    , CDA.DATA_ATUALIZACAO
                    , CDA.SITUACAO
                    , CDA.NR_VERSAO
                    , CDA.ARQUIVO_PDF
                    , CDA.INTEGRADO
                    , CDA.TIPO_CADASTRO
                    , CDA.NUMERO_CADASTRO
                    , CDA.VALOR_UFIR
                    , CDA.NR_VERSAO_SAJ
                FROM 
                    Processo PR INNER JOIN CERTIDAO_DIVIDA_ATIVA_PROCESSO CDAPR ON
                        CDAPR.ID_PROCESSO_CDPROCESSO = PR.cdProcesso 
                    INNER JOIN CERTIDAO_DIVIDA_ATIVA CDA ON
                        CDA.ID = CDAPR.ID_CERTIDAO_DIVIDA_ATIVA
                WHERE 
                    PR.inSituacaoProcesso = 'A'                    
                ORDER BY 
                    PR.cdProcesso"
            Dim lRetorno As DAORecordset = Nothing

            If Not supConsultaSQL(lComando, 512, glbDataBaseODBC, lRetorno) Then
                Throw New Exception("Ocorreu um erro ao acessar o banco de dados no momento de buscar os processos.")
            End If

            Dim lListaCertidoes As New List(Of CertidaoDividaAtiva)

            Do While Not lRetorno.EOF
                ' Processos holds only the linking code, which ObterListaProcessosAtivosCompleto
                ' uses to hand certidões to their processes.
                lListaCertidoes.Add(New CertidaoDividaAtiva() With {.Ano = lRetorno("ANO").Value,
                                                                    .Numero = lRetorno("NUMERO").Value,
                                                                    .DataAtualizacao = lRetorno("DATA_ATUALIZACAO").Value,
                                                                    .DataGeracao = lRetorno("DATA_GERACAO").Value,
                                                                    .XML = lRetorno("XML_CDA").Value.ToString.DeserializeXml(Of CertidaoDividaAtivaXML)(),
                                                                    .NumeroVersao = lRetorno("NR_VERSAO").Value,
                                                                    .Situacao = GetByValue(Of CertidaoDividaAtivaSituacao)(lRetorno("SITUACAO").Value),
                                                                    .ValorTotal = lRetorno("VALOR_TOTAL").Value,
                                                                    .ValorUfir = lRetorno("VALOR_UFIR").Value,
                                                                    .ID = lRetorno("ID").Value,
                                                                    .Processos = New List(Of Processo) From {New Processo() With {.Codigo = lRetorno("cdProcesso").Value}}
                                                                    })
                lRetorno.MoveNext()
            Loop

            Return lListaCertidoes

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Obtém as pessoas vinculadas aos processos ativos.
    ''' </summary>
    ''' <returns>Lista de Pessoas Vinculadas</returns>
    Private Function ObterPessoasProcessos() As IEnumerable(Of PessoaProcesso)
        Dim lListaPessoas As New List(Of PessoaProcesso)
        Dim lRetorno As DAORecordset = Nothing

        Try

            ' The filter on Processo.inSituacaoProcesso drops link rows whose process is missing
            ' or not active, even though the join is a LEFT JOIN.
            If Not supConsultaSQL("SELECT  Processo.cdProcesso, PessoaProcesso.cdPessoa,
                                Pessoa.nmPessoa,
                                Pessoa.dtNascimento,
                                Pessoa.inNaturezaJuridica,
                                PessoaProcesso.inPrincipalPessoa,
                                Pessoa.nrCnpjCpf,
                                Pessoa.inSexo,
                                PessoaProcesso.inTipoPessoa,
                                PessoaProcesso.inCliente,
                                TipoPessoa.dsTipoPessoa
                       FROM     PessoaProcesso LEFT JOIN 
                                Processo ON Processo.cdProcesso = PessoaProcesso.cdProcesso LEFT JOIN 
                                Pessoa ON PessoaProcesso.cdPessoa = Pessoa.cdPessoa LEFT JOIN 
                                TipoPessoa ON PessoaProcesso.inTipoPessoa = TipoPessoa.inTipoPessoa
                    WHERE Processo.inSituacaoProcesso = 'A'                     
                    ORDER BY Processo.cdProcesso", 512, glbDataBaseODBC, lRetorno) Then
                Throw New Exception("Não foi possível carregar as Pessoas vinculadas ao Processo.")
            End If

            Do While Not lRetorno.EOF

                ' A blank birth date becomes Nothing. PessoaPrincipal is True only for "S", and
                ' Cliente only when inCliente equals "S". Each entry carries a Processo holding
                ' only its code.
                lListaPessoas.Add(New PessoaProcesso With {.Pessoa = New Pessoa() With {.Codigo = lRetorno("cdPessoa").Value, .NomeCompleto = lRetorno("nmPessoa").Value,
                                                                                   .NaturezaJuridica = lRetorno("inNaturezaJuridica").Value,
                                                                                   .DataNascimento = If(String.IsNullOrWhiteSpace(lRetorno("dtNascimento").Value), Nothing, lRetorno("dtNascimento").Value),
                                                                                   .CPFCNPJ = lRetorno("nrCnpjCpf").Value,
                                                                                   .Sexo = If(supIsNull(lRetorno("inSexo")), Nothing, lRetorno("inSexo").Value)},
                                                          .TipoPessoa = New TipoPessoa() With {.Codigo = lRetorno("inTipoPessoa").Value, .Descricao = lRetorno("dsTipoPessoa").Value},
                                                          .PessoaPrincipal = lRetorno("inPrincipalPessoa").Value = "S",
                                                          .Cliente = "S".Equals(lRetorno("inCliente").Value),
                                                          .Processo = New Processo() With {.Codigo = lRetorno("cdProcesso").Value}
                                          })

                lRetorno.MoveNext()

            Loop

            Return lListaPessoas

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Identifica se o réu a ser vinculado ao processo será o principal.
    ''' </summary>
    ''' <param name="codigoProcesso">Código do Processo</param>
    ''' <returns>'S' se o processo ainda não possui réu, senão 'N'</returns>
    Private Function IdentificaPessoaPrincipal(codigoProcesso As Integer) As Char
        ' Only the existence of a defendant row matters, whatever its inPrincipalPessoa value.
        ' Example: a process that already has a type 2 link yields 'N', and one with none yields
        ' 'S'.
        Dim lComando As String = String.Format("SELECT TOP 1 inPrincipalPessoa FROM PESSOAPROCESSO WHERE cdProcesso = {0} AND inTipoPessoa = 2", codigoProcesso)
        Dim lRetorno As DAORecordset = Nothing

        If Not supConsultaSQL(lComando, 512, glbDataBaseODBC, lRetorno) Then
            Throw New Exception("Não foi possível consultar os réus do processo.")
        End If

        ' CChar takes the single character of the chosen string.
        Dim lPrincipal As Char = CChar(If(Not lRetorno.EOF, "N", "S"))
        lRetorno.Close()
        Return lPrincipal
    End Function

    ''' <summary>
    ''' Remove as certidões de Dívida Ativa que estão vinculadas ao processo
    ''' </summary>
    ''' <param name="pCodigoProcesso">Código do Processo</param>
    Private Sub RemoverCertidoes(pCodigoProcesso As Integer)
        'Atualiza as CDAs que estavam vinculadas ao processo para o status ANTERIOR (Algumas CDAs Vigentes ficariam com um status anterior errado (ex: Vigente Reconhecida))
        If Not supExecutaSQL(String.Format(" UPDATE  CERTIDAO_DIVIDA_ATIVA 
                        SET     SITUACAO = {0}
                        FROM    CERTIDAO_DIVIDA_ATIVA_PROCESSO
                                LEFT JOIN CERTIDAO_DIVIDA_ATIVA 
                                    ON CERTIDAO_DIVIDA_ATIVA.ID = CERTIDAO_DIVIDA_ATIVA_PROCESSO.ID_CERTIDAO_DIVIDA_ATIVA
                        WHERE   CERTIDAO_DIVIDA_ATIVA_PROCESSO.ID_PROCESSO_CDPROCESSO = {1}",
                                             GetValue(CertidaoDividaAtivaSituacao.Ativa),
                                             pCodigoProcesso
                                             ), 512, glbDataBaseODBC) Then
            ' Both statements must run in this order. The situation update finds the certidões
            ' only through the link rows that the DELETE then removes.
            Throw New Exception(String.Format("Ocorreu um problema ao desvincular as Certidões de Dívida Ativa do Processo {0}", pCodigoProcesso))
        End If

        'Remove as certidões que estavam vinculadas ao processo.
        If Not supExecutaSQL(String.Format("DELETE FROM CERTIDAO_DIVIDA_ATIVA_PROCESSO WHERE ID_PROCESSO_CDPROCESSO = {0}", pCodigoProcesso), 512, glbDataBaseODBC) Then
            Throw New Exception(String.Format("Ocorreu um problema ao desvincular as Certidões de Dívida Ativa do Processo {0}", pCodigoProcesso))
        End If
    End Sub

    ''' <summary>
    ''' Serve para adicionar incremental ao inserir. Gera número do processo em momento de adição.
    ''' </summary>
    ''' <param name="processo">Processo</param>
    ''' <param name="possuiIntegracaoSAJ">Sistema possui integração com SAJ</param>
    Private Sub AdicionaProcesso(processo As Processo, possuiIntegracaoSAJ As Boolean)

        ' Builds one INSERT with 34 columns: 30 come from placeholders, and cdEnvio, cdFase,
        ' inRejeitadoTJ and nrRetornoTJ are written as literal NULL. The placeholder numbers skip
        ' past those four positions, so the argument order below must follow the placeholder
        ' numbering.
        Dim lComando As String

        lComando = "INSERT INTO PROCESSO ( 
                                    cdprocesso, 
                                    cdEnvio, 
                                    cdOrgao, 
                                    cdVara, 
                                    nrDistribuicao, 
                                    inNatureza,                                                       
                                    dtInclusao, 
                                    dtDistribuicao, 
                                    nrFolhas, 
                                    insituacaoProcesso, 
                                    vlSucumbenciaCalculado, 
                                    nrVolumes, 
                                    nrPasta, 
                                    vlSucumbenciaRecebido, 
                                    inTipoProcedimento, 
                                    vlCausa, 
                                    cdFase, 
                                    cdArea, 
                                    cdTipoAcao, 
                                    cdAssunto, 
                                    inRejeitadoTJ, 
                                    cdProcessoOrigem, 
                                    nrRetornoTJ, 
                                    dsobservacao, 
                                    cdProcessoSP,
                                    dtAnoExercicio, 
                                    idNivelSigilo,
                                    inPrioridade, 
                                    dtAtualizacao, 
                                    vlPedidoCausa, 
                                    vlEstimado,
                                    inProbabilidadePerda, 
                                    nrSeqPasta, 
                                    cdTipoPrefixoPasta
                            )
                            VALUES (
                                {0},
                                NULL,
                                {1}, 
                                {2}, 
                                {3}, 
                                {4}, 
                                {5}, 
                                {6}, 
                                {7}, 
                                '{8}', 
                                {9}, 
                                {10}, 
                                {11}, 
                                {12}, 
                                {13}, 
                                {14}, 
                                NULL, 
                                {15}, 
                                {16}, 
                                {17}, 
                                NULL,
                                {18}, 
                                NULL,
                                {19},
                                {20}, 
                                {21}, 
                                {22},
                                {23},
                                {24},
                                {25},
                                {26},
                                {27}, 
                                {28},
                                {29}
                            )"

        ' Each argument yields either SQL text or "NULL". Strings are quoted with doubled
        ' apostrophes, money passes through ToUSCulture, a Nothing Natureza becomes 0, and any
        ' situation other than Ativa becomes 'B'. An uninformed assunto becomes 0 here, whereas
        ' the update writes NULL. Example: no órgão and no folhas give cdOrgao NULL and nrFolhas
        ' NULL.
        lComando = String.Format(lComando,
                                  processo.Codigo,
                                  If(processo.OrgaoInformado, processo.Orgao, "NULL"),
                                  If(processo.VaraInformada, processo.Vara.Codigo, "NULL"),
                                  If(String.IsNullOrWhiteSpace(processo.NumeroDistribuicao), "NULL", String.Format("'{0}'", supDuplicaApostrofo(processo.NumeroDistribuicao))),
                                  If(processo.Natureza Is Nothing, "0", If(processo.Natureza = NaturezaProcesso.Administrativo, "'A'", "'J'")),
                                  ConvertDateTimeToDatabaseFormat(processo.DataInclusao),
                                  ConvertDateTimeToDatabaseFormat(processo.DataDistribuicao),
                                  If(processo.NumeroFolhas Is Nothing, "NULL", processo.NumeroFolhas),
                                  If(processo.Situacao = SituacaoProcesso.Ativa, "A", "B"),
                                  ToUSCulture(processo.ValorSucumbenciaCalculado),
                                  If(processo.NumeroVolumes Is Nothing, "NULL", processo.NumeroVolumes),
                                  If(String.IsNullOrWhiteSpace(processo.NumeroPasta), "NULL", String.Format("'{0}'", supDuplicaApostrofo(processo.NumeroPasta))),
                                  ToUSCulture(processo.ValorSucumbenciaRecebido),
                                  processo.TipoProcesso,
                                  ToUSCulture(processo.ValorCausa),
                                  processo.Area,
                                  processo.TipoAcao,
                                  If(processo.AssuntoInformado, processo.Assunto.Codigo, 0),
                                  If(processo.ProcessoOrigemInformado, processo.ProcessoOrigem.Codigo, "NULL"),
                                  If(String.IsNullOrWhiteSpace(processo.Observacoes), "NULL", String.Format("'{0}'", supDuplicaApostrofo(processo.Observacoes))),
                                  If("SP".Equals(processo.UF) AndAlso processo.CodigoProcessoSP IsNot Nothing, processo.CodigoProcessoSP, "NULL"),
                                  If(processo.AnoExercicio Is Nothing, "NULL", processo.AnoExercicio),
                                  If(possuiIntegracaoSAJ AndAlso processo.NivelSigiloInformado, processo.NivelSigilo.Identificador, "NULL"),
                                  If(possuiIntegracaoSAJ AndAlso processo.Prioridade IsNot Nothing, processo.Prioridade.Value.GetValue(), "NULL"),
                                  ConvertDateTimeToDatabaseFormat(DataHoraServico.RetornaDataHoraServidor()),
                                  If(processo.ValorPedidoCausa IsNot Nothing, ToUSCulture(processo.ValorPedidoCausa.Value), "NULL"),
                                  If(processo.ValorEstimado IsNot Nothing, ToUSCulture(processo.ValorEstimado.Value), "NULL"),
                                  If(processo.ProbabilidadePerda IsNot Nothing, processo.ProbabilidadePerda.Value.GetValue(), "NULL"),
                                  If(processo.NumeroSequenciaPasta Is Nothing, "NULL", processo.NumeroSequenciaPasta),
                                  If(processo.TipoPrefixoPasta Is Nothing, "NULL", processo.TipoPrefixoPasta)
                                 )

        ' Runs on glbDatabase rather than the glbDataBaseODBC used by most other statements here.
        ' A False result becomes an exception.
        If Not supExecutaSQL(lComando, 512, glbDatabase) Then Throw New Exception("Ocorreu um problema ao inserir o processo.")

    End Sub

    ''' <summary>
    ''' Atualiza um processo
    ''' </summary>
    ''' <param name="pProcesso">Processo</param>
    ''' <param name="pPossuiIntegracaoSAJ">Sistema possui integração com SAJ</param>
    Private Sub AtualizarProcesso(pProcesso As Processo, pPossuiIntegracaoSAJ As Boolean)
        ' Rewrites every listed column from the object, so an optional field left unset becomes
        ' NULL. cdEnvio, cdFase, inRejeitadoTJ, nrRetornoTJ, cdProcessoSP and dtAnoExercicio are
        ' not touched.
        Dim lComando As String
        Dim lSql As String

        lComando = "UPDATE PROCESSO
                                 SET    cdArea = {0},
                                        cdTipoAcao = {1},
                                        cdAssunto = {2},
                                        cdOrgao = {3},
                                        cdVara = {4},
                                        inNatureza = {5},
                                        dtInclusao = {6},
                                        dtDistribuicao = {7},
                                        nrFolhas = {8},
                                        inSituacaoProcesso = '{9}',
                                        vlSucumbenciaCalculado = {10},
                                        nrVolumes = {11},
                                        nrPasta = {12},
                                        vlSucumbenciaRecebido = {13},
                                        inTipoProcedimento = {14},
                                        vlCausa = {15},
                                        cdProcessoOrigem = {16},
                                        dsObservacao = {17},
                                        idNivelSigilo = {18},
                                        inPrioridade = {19},
                                        dtAtualizacao = {20},
                                        vlPedidoCausa = {21},
                                        vlEstimado = {22},
                                        inProbabilidadePerda = {23},
                                        nrSeqPasta = {24},
                                        cdTipoPrefixoPasta = {25},
                                        nrDistribuicao = {26}                                        
                                WHERE   cdProcesso = {27}"

        ' Unlike the insert, area, tipo de ação and assunto each become NULL when not informed.
        ' The process code in the last position selects the row.
        lSql = String.Format(lComando,
                             If(pProcesso.AreaInformada, pProcesso.Area, "NULL"),
                             If(pProcesso.TipoAcaoInformado, pProcesso.TipoAcao, "NULL"),
                             If(pProcesso.AssuntoInformado, pProcesso.Assunto.Codigo, "NULL"),
                             If(pProcesso.OrgaoInformado, pProcesso.Orgao, "NULL"),
                             If(pProcesso.VaraInformada, pProcesso.Vara.Codigo, "NULL"),
                             If(pProcesso.Natureza Is Nothing, "0", If(pProcesso.Natureza = NaturezaProcesso.Administrativo, "'A'", "'J'")),
                             ConvertDateTimeToDatabaseFormat(pProcesso.DataInclusao),
                             ConvertDateTimeToDatabaseFormat(pProcesso.DataDistribuicao),
                             If(pProcesso.NumeroFolhas Is Nothing, "NULL", pProcesso.NumeroFolhas),
                             If(pProcesso.Situacao = SituacaoProcesso.Ativa, "A", "B"),
                             ToUSCulture(pProcesso.ValorSucumbenciaCalculado),
                             If(pProcesso.NumeroVolumes Is Nothing, "NULL", pProcesso.NumeroVolumes),
                             If(String.IsNullOrWhiteSpace(pProcesso.NumeroPasta), "NULL", String.Format("'{0}'", supDuplicaApostrofo(pProcesso.NumeroPasta))),
                             ToUSCulture(pProcesso.ValorSucumbenciaRecebido),
                             pProcesso.TipoProcesso,
                             ToUSCulture(pProcesso.ValorCausa),
                             If(pProcesso.ProcessoOrigemInformado, pProcesso.ProcessoOrigem.Codigo, "NULL"),
                             If(String.IsNullOrWhiteSpace(pProcesso.Observacoes), "NULL", String.Format("'{0}'", supDuplicaApostrofo(pProcesso.Observacoes))),
                             If(pPossuiIntegracaoSAJ AndAlso pProcesso.NivelSigiloInformado, pProcesso.NivelSigilo.Identificador, "NULL"),
                             If(pPossuiIntegracaoSAJ AndAlso pProcesso.Prioridade IsNot Nothing, pProcesso.Prioridade.Value.GetValue(), "NULL"),
                             ConvertDateTimeToDatabaseFormat(DataHoraServico.RetornaDataHoraServidor()),
                             If(pProcesso.ValorPedidoCausa IsNot Nothing, ToUSCulture(pProcesso.ValorPedidoCausa.Value), "NULL"),
                             If(pProcesso.ValorEstimado IsNot Nothing, ToUSCulture(pProcesso.ValorEstimado.Value), "NULL"),
                             If(pProcesso.ProbabilidadePerda IsNot Nothing, pProcesso.ProbabilidadePerda.Value.GetValue(), "NULL"),
                             If(pProcesso.NumeroSequenciaPasta Is Nothing, "NULL", pProcesso.NumeroSequenciaPasta),
                             If(pProcesso.TipoPrefixoPasta Is Nothing, "NULL", pProcesso.TipoPrefixoPasta),
                             If(String.IsNullOrWhiteSpace(pProcesso.NumeroDistribuicao), "NULL", String.Format("'{0}'", supDuplicaApostrofo(pProcesso.NumeroDistribuicao))),
                             pProcesso.Codigo
                             )

        ' Uses glbDatabase, the same as the insert.
        If Not supExecutaSQL(lSql, 512, glbDatabase) Then _
            Throw New Exception("Ocorreu um problema ao atualizar o processo.")

    End Sub

    ''' <summary>
    ''' Atualiza o processo com inconsistências na integração com o SAJ.
    ''' </summary>
    ''' <param name="processo">Processo.</param>
    Public Shared Sub AtualizarProcessoComInconsistenciaNaIntegracao(processo As Processo)

        ' Envio must be informed, because its code is written. RejeitadoTJ is written as 'S' or
        ' 'N'.
        If Not processo.EnvioInformado Then
            Throw New Exception("Não há dados de Envio neste Processo.")
        End If

        If Not supExecutaSQL(String.Format("UPDATE Processo
                    SET cdEnvio = {0}, inRejeitadoTJ = {1}
                    WHERE cdProcesso = {2}", processo.Envio.Codigo,
                                             If(processo.RejeitadoTJ, "'S'", "'N'"),
                                             processo.Codigo
                                            ), 512, glbDataBaseODBC
            ) Then
            Throw New Exception("Não foi possível atualizar os dados do Processo com inconsistências na integração.")
        End If

    End Sub

    ''' <summary>
    ''' Adiciona as pessoas no processo
    ''' </summary>
    ''' <param name="pProcesso">Processo</param>
    Private Sub AdicionaPessoas(pProcesso As Processo)
        ' Removes the existing links first, so the inserted rows replace them instead of adding to
        ' them.
        ExcluirPessoasDoProcesso(pProcesso.Codigo)

        Dim lComando As String = "INSERT INTO PessoaProcesso (cdProcesso, cdPessoa, inTipoPessoa, inPrincipalPessoa, inCliente) VALUES "

        For Each lPessoaProcesso As PessoaProcesso In pProcesso.PessoasProcesso
            ' Adds one VALUES tuple per person. Example: process 10 with person 5 (principal, type
            ' 2) and person 8 (client, type 1) gives "(10,5,2,'S',NULL), (10,8,1,'N','S'), ", and
            ' the trailing ", " is cut below.
            lComando &= String.Format("({0},{1},{2},{3},{4}), ",
                                            pProcesso.Codigo,
                                            lPessoaProcesso.Pessoa.Codigo,
                                            lPessoaProcesso.TipoPessoa.Codigo,
                                            If(lPessoaProcesso.PessoaPrincipal, "'S'", "'N'"),
                                            If(lPessoaProcesso.Cliente, "'S'", "NULL"))
        Next

        ' Removo a última vírgula
        lComando = lComando.Remove(lComando.Length - 2, 2)

        ' All people are written by a single INSERT statement.
        If Not supExecutaSQL(lComando, 512, glbDataBaseODBC) Then Throw New Exception("Erro ao vincular as pessoas do processo.")

    End Sub

    ''' <summary>
    ''' Preenche os valores de um processo
    ''' </summary>
    ''' <param name="rsProcesso">Registros do banco</param>
    ''' <returns>Retorna um objeto do tipo Processo</returns>
    Private Function PreencheValoresProcesso(rsProcesso As DAORecordset) As Processo
        ' Maps the current recordset row without advancing it. The callers move to the next row
        ' themselves.
        Try
            Dim lProcesso As New Processo With {.Codigo = rsProcesso("cdProcesso").Value}

            ' Any inNatureza other than "J" maps to Administrativo, and any situation other than
            ' "A" maps to BaixaManual.
            lProcesso.Natureza = If(rsProcesso("inNatureza").Value = "J", NaturezaProcesso.Judicial, NaturezaProcesso.Administrativo)

            lProcesso.Situacao = If(rsProcesso("inSituacaoProcesso").Value = "A", SituacaoProcesso.Ativa, SituacaoProcesso.BaixaManual)

            lProcesso.Assunto = New Assunto With {.Codigo = rsProcesso("cdAssunto").Value,
                                                 .TipoAcao = New TipoAcao With {.Codigo = rsProcesso("cdTipoAcao").Value,
                                                                                .Area = New Area With {.Codigo = rsProcesso("cdArea").Value}}}

            lProcesso.TipoProcedimento = rsProcesso("inTipoProcedimento").Value
            lProcesso.ValorCausa = rsProcesso("vlCausa").Value
            lProcesso.ValorSucumbenciaCalculado = rsProcesso("vlSucumbenciaCalculado").Value
            lProcesso.ValorSucumbenciaRecebido = rsProcesso("vlSucumbenciaRecebido").Value
            lProcesso.ValorEstimado = If(supIsNull(rsProcesso("vlEstimado")), Nothing, rsProcesso("vlEstimado").Value)
            lProcesso.ValorPedidoCausa = If(supIsNull(rsProcesso("vlPedidoCausa")), Nothing, rsProcesso("vlPedidoCausa").Value)

            ' Vara is Nothing only when both the órgão and the vara columns are NULL. With only an
            ' órgão, Vara has code 0 and that órgão.
            lProcesso.Vara = If(supIsNull(rsProcesso("cdOrgao")) AndAlso supIsNull(rsProcesso("cdVara")), Nothing, New Vara() With {
                                                                               .Codigo = If(supIsNull(rsProcesso("cdVara")), 0, rsProcesso("cdVara").Value),
                                                                               .Orgao = If(supIsNull(rsProcesso("cdOrgao")), Nothing, New Orgao() With {.Codigo = rsProcesso("cdOrgao").Value})})

            lProcesso.Envio = If(supIsNull(rsProcesso("cdEnvio")), Nothing, New Envio() With {.Codigo = rsProcesso("cdEnvio").Value})

            lProcesso.Fase = If(supIsNull(rsProcesso("cdFase")), Nothing, New Fase() With {.Codigo = rsProcesso("cdFase").Value})

            lProcesso.NumeroDistribuicao = If(supIsNull(rsProcesso("nrDistribuicao")), Nothing, rsProcesso("nrDistribuicao").Value)

            lProcesso.DataDistribuicao = If(supIsNull(rsProcesso("dtDistribuicao")), Nothing, rsProcesso("dtDistribuicao").Value)

            lProcesso.CodigoProcessoSP = If(supIsNull(rsProcesso("cdProcessoSP")), Nothing, rsProcesso("cdProcessoSP").Value)

            lProcesso.DataAtualizacao = If(supIsNull(rsProcesso("dtAtualizacao")), Nothing, rsProcesso("dtAtualizacao").Value)

            lProcesso.DataInclusao = If(supIsNull(rsProcesso("dtInclusao")), Nothing, rsProcesso("dtInclusao").Value)

            lProcesso.NivelSigilo = If(supIsNull(rsProcesso("idNivelSigilo")), Nothing, New NivelSigilo() With {.Identificador = rsProcesso("idNivelSigilo").Value})

            lProcesso.NumeroFolhas = If(supIsNull(rsProcesso("nrFolhas")), Nothing, rsProcesso("nrFolhas").Value)

            lProcesso.NumeroVolumes = If(supIsNull(rsProcesso("nrVolumes")), Nothing, rsProcesso("nrVolumes").Value)

            lProcesso.NumeroPasta = If(supIsNull(rsProcesso("nrPasta")), Nothing, rsProcesso("nrPasta").Value)

            lProcesso.NumeroSequenciaPasta = If(supIsNull(rsProcesso("nrSeqPasta")), Nothing, rsProcesso("nrSeqPasta").Value)

            lProcesso.TipoPrefixoPasta = If(supIsNull(rsProcesso("cdTipoPrefixoPasta")), Nothing, rsProcesso("cdTipoPrefixoPasta").Value)

            lProcesso.Observacoes = If(supIsNull(rsProcesso("dsObservacao")), Nothing, rsProcesso("dsObservacao").Value)

            ' A NULL prioridade maps to PrioridadeProcesso.Nenhuma and a NULL probabilidade to
            ' ProbabilidadePerdaProcesso.Nenhuma, never to Nothing.
            lProcesso.Prioridade = If(supIsNull(rsProcesso("inPrioridade")), PrioridadeProcesso.Nenhuma, GetByValue(Of PrioridadeProcesso)(rsProcesso("inPrioridade").Value))

            ' True only when the column is non-NULL and its value is not "N".
            lProcesso.RejeitadoTJ = If((supIsNull(rsProcesso("inRejeitadoTJ")) _
                              OrElse rsProcesso("inRejeitadoTJ").Value = "N"), False, True)

            lProcesso.CodigoJulgamento = If(supIsNull(rsProcesso("cdJulgamento")), Nothing, rsProcesso("cdJulgamento").Value)

            lProcesso.ProcessoOrigem = If(supIsNull(rsProcesso("cdProcessoOrigem")), Nothing, New Processo() With {.Codigo = rsProcesso("cdProcessoOrigem").Value})

            lProcesso.ProbabilidadePerda = If(supIsNull(rsProcesso("inProbabilidadePerda")), ProbabilidadePerdaProcesso.Nenhuma, GetByValue(Of ProbabilidadePerdaProcesso)(rsProcesso("inProbabilidadePerda").Value))

            lProcesso.AnoExercicio = If(supIsNull(rsProcesso("dtAnoExercicio")), Nothing, rsProcesso("dtAnoExercicio").Value)

            lProcesso.RetornoTJ = If(supIsNull(rsProcesso("nrRetornoTJ")), Nothing, rsProcesso("nrRetornoTJ").Value)

            lProcesso.RejeitadoGeracao = If(supIsNull(rsProcesso("inRejeitadoGeracao")), Nothing, rsProcesso("inRejeitadoGeracao").Value)

            Return lProcesso

        Catch ex As Exception
            ' Rewraps the error with a prefix. CarregarProcesso and
            ' CarregarProcessoPorDistribuicao rewrap it once more.
            Throw New Exception("Ocorreu um erro ao preecher os valores do processo: " & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Verifica se um processo existe de acordo com seu código
    ''' </summary>
    ''' <param name="pCodigoProcesso">Código do processo</param>
    ''' <returns>Retorna um valor booleano com o resultado da verificação</returns>
    Private Function ExisteProcesso(pCodigoProcesso As Integer) As Boolean

        ' supValorSQL falls back to 0 when no value comes back. Any positive count means the code
        ' is already taken.
        Return supValorSQL($"SELECT COUNT(*) AS 'QTDE' FROM PROCESSO WHERE CDPROCESSO = {pCodigoProcesso}",
                           512,
                           glbDataBaseODBC,
                           "QTDE",
                           0) > 0

    End Function

    ''' <summary>
    ''' Verifica se um processo existe de acordo com seu número de distribuição
    ''' </summary>
    ''' <param name="pNrDistribuicao">Número de Distribuição</param>
    ''' <returns>Retorna um valor booleano com o resultado da verificação</returns>
    Private Function ExisteProcesso(pNrDistribuicao As String) As Boolean

        ' The same check by distribution number, with the apostrophes doubled.
        Return supValorSQL($"Select COUNT(*) As 'QTDE' FROM PROCESSO WHERE NRDISTRIBUICAO = '{supDuplicaApostrofo(pNrDistribuicao)}'",
                           512,
                           glbDataBaseODBC,
                           "QTDE",
                           0) > 0

    End Function

    ''' <summary>
    ''' Verifica as certidões em relação ao processo
    ''' </summary>
    ''' <param name="pListaCDAs">Lista de Certidões de Dívida Ativa</param>
    Private Sub CertidoesEstaoVinculadasAProcesso(pListaCDAs As IEnumerable(Of CertidaoDividaAtiva))
        ' No process is ignored, so any link of these certidões that still counts makes the check
        ' throw.
        CertidoesEstaoVinculadasAProcesso(pListaCDAs, Nothing)
    End Sub

    ''' <summary>
    ''' Throws on the first certidão already linked to a process that still counts. A link is
    ''' ignored only when that process is baixado ('B') and its cdJulgamento is 4 or 5. Example: a
    ''' baixado process with cdJulgamento 4 does not block, but an active one, or one with a NULL
    ''' cdJulgamento, does.
    ''' </summary>
    Private Sub CertidoesEstaoVinculadasAProcesso(pListaCDAs As IEnumerable(Of CertidaoDividaAtiva), pCodigoProcessoIgnorado As Integer?)
        Dim lRetorno As DAORecordset = Nothing
        Dim lComando As String
        ' Adds "AND CP.ID_PROCESSO_CDPROCESSO <> code" only when a code is given. Atualizar uses
        ' this to skip the process's own links.
        Dim lFiltroProcesso As String = If(pCodigoProcessoIgnorado.HasValue, " AND CP.ID_PROCESSO_CDPROCESSO <> " & pCodigoProcessoIgnorado.Value, String.Empty)

        lComando = $"SELECT     CDA.ANO,
                                            CDA.NUMERO
                                FROM        CERTIDAO_DIVIDA_ATIVA_PROCESSO CP 
                                            LEFT JOIN CERTIDAO_DIVIDA_ATIVA CDA 
                                                ON  CDA.ID = CP.ID_CERTIDAO_DIVIDA_ATIVA
                                            INNER JOIN Processo P 
                                                ON  P.cdProcesso = CP.ID_PROCESSO_CDPROCESSO
                                WHERE       CP.ID_CERTIDAO_DIVIDA_ATIVA IN ({String.Join(",", pListaCDAs.Select(Function(x) x.ID))}){lFiltroProcesso}
                                            AND (
                                                P.INSITUACAOPROCESSO <> 'B'
                                                OR P.CDJULGAMENTO NOT IN (4,5) 
                                                OR P.CDJULGAMENTO IS NULL
                                            )"

        If Not supConsultaSQL(lComando, 512, glbDataBaseODBC, lRetorno) Then
            Throw New Exception("Erro ao consultar dados da Certidão de Dívida Ativa")
        End If

        ' Only the first offending row is reported, and the recordset is closed before throwing.
        If Not lRetorno.EOF Then
            Dim lMensagem As String = String.Format("A certidão de dívida ativa {0} / {1} já está vinculada a um processo.",
                                              lRetorno("ANO").Value,
                                              lRetorno("NUMERO").Value)
            lRetorno.Close()
            Throw New Exception(lMensagem)

        End If

        lRetorno.Close()
    End Sub

    ''' <summary>
    ''' Vincula as certidões de dívida ativa ao processo
    ''' </summary>
    ''' <param name="pProcesso">Código do Processo</param>
    Private Sub VincularCertidoesAoProcesso(pProcesso As Processo)

        ' A multi-row INSERT of (certidão ID, process code) pairs, sent in chunks.
        Dim lComando As String = "INSERT INTO CERTIDAO_DIVIDA_ATIVA_PROCESSO (ID_CERTIDAO_DIVIDA_ATIVA, ID_PROCESSO_CDPROCESSO) VALUES "

        For i = 0 To pProcesso.Certidoes.Count - 1

            ' Each list entry is replaced by the certidão re-read by year and number. Both the ID
            ' used here and the objects left in pProcesso.Certidoes come from storage.
            pProcesso.Certidoes(i) = Me.CertidaoDividaAtivaServico.ObterPeloAnoENumero(pProcesso.Certidoes(i).Ano, pProcesso.Certidoes(i).Numero)
            lComando = String.Concat(lComando, $"({pProcesso.Certidoes(i).ID},{pProcesso.Codigo}), ")

            ' Once the text reaches 25,000 characters, the pending rows are sent and a fresh
            ' statement is started, which keeps every statement bounded in size.
            If lComando.Length >= 25000 Then

                ' Removo a última vírgula
                lComando = lComando.Remove(lComando.Length - 2, 2)

                If Not supExecutaSQL(lComando, 512, glbDataBaseODBC) Then Throw New Exception("Ocorreu um problema ao vincular as Certidões de Dívida Ativa ao processo.")

                lComando = "INSERT INTO CERTIDAO_DIVIDA_ATIVA_PROCESSO (ID_CERTIDAO_DIVIDA_ATIVA, ID_PROCESSO_CDPROCESSO) VALUES "

            End If

        Next

        ' Sends the remaining rows only when some are pending. An empty list inserts nothing.
        If lComando.EndsWith(", ") Then
            ' Removo a última vírgula
            lComando = lComando.Remove(lComando.Length - 2, 2)

            If Not supExecutaSQL(lComando, 512, glbDataBaseODBC) Then Throw New Exception("Ocorreu um problema ao vincular as Certidões de Dívida Ativa ao processo.")
        End If

        ' Se o código de distribuição não for branco, atualizo a situação da certidão para 'VIGENTE EM EXECUÇÃO'

        If Not String.IsNullOrWhiteSpace(pProcesso.NumeroDistribuicao) Then
            ' Certidões of a process with no distribution number keep their current situation.
            AtualizaSituacaoCertidoes(pProcesso.Certidoes, CertidaoDividaAtivaSituacao.VigenteEmExecucao)
        End If

    End Sub

    ''' <summary>
    ''' Atualiza a situação da certidão de acordo com a ação tomada
    ''' </summary>
    ''' <param name="pCertidoes">Lista de Certidões de Dívida Ativa</param>
    ''' <param name="pSituacao">Situação da certidão</param>
    Public Shared Sub AtualizaSituacaoCertidoes(pCertidoes As IList(Of CertidaoDividaAtiva), pSituacao As CertidaoDividaAtivaSituacao)
        ' Shared, and issues one UPDATE for all IDs. The list must not be empty, because the IN
        ' clause is built by joining the IDs.
        Dim lComando As String

        lComando = "UPDATE CERTIDAO_DIVIDA_ATIVA SET SITUACAO = {0} WHERE ID IN ({1})"

        lComando = String.Format(lComando, pSituacao.GetValue, String.Join(", ", pCertidoes.Select(Function(x) x.ID)))

        If Not supExecutaSQL(lComando, 512, glbDataBaseODBC) Then Throw New Exception("Não foi possível atualizar a situação da(s) Certidão(ões) de Dívida Ativa.")
    End Sub

    ''' <summary>
    ''' Busca pessoas vinculadas a um processo.
    ''' </summary>
    ''' <param name="pCodigoProcesso">Código do Processo</param>
    ''' <returns>Lista de Pessoas Vinculadas</returns>
    Private Function BuscarPessoasVinculadasAoProcesso(pCodigoProcesso As Integer) As IList(Of PessoaProcesso)
        ' The same mapping as ObterPessoasProcessos, but for a single process; the Processo
        ' property of each entry is left unset.
        Try
            Dim lListaPessoas As New List(Of PessoaProcesso)
            Dim lRetorno As DAORecordset = Nothing

            If Not supConsultaSQL($" SELECT   PessoaProcesso.cdPessoa,
                                     Pessoa.nmPessoa,
                                     Pessoa.dtNascimento,
                                     Pessoa.inNaturezaJuridica,
                                     PessoaProcesso.inPrincipalPessoa,
                                     Pessoa.nrCnpjCpf,
                                     Pessoa.inSexo,
                                     PessoaProcesso.inTipoPessoa,
                                     PessoaProcesso.inCliente,
                                     TipoPessoa.dsTipoPessoa
                            FROM     PessoaProcesso LEFT JOIN 
                                     Processo ON Processo.cdProcesso = PessoaProcesso.cdProcesso LEFT JOIN 
                                     Pessoa ON PessoaProcesso.cdPessoa = Pessoa.cdPessoa LEFT JOIN 
                                     TipoPessoa ON PessoaProcesso.inTipoPessoa = TipoPessoa.inTipoPessoa
                            WHERE    PessoaProcesso.cdProcesso = {pCodigoProcesso}", 512, glbDataBaseODBC, lRetorno) Then
                Throw New Exception("Não foi possíuvel carregar as Pessoas vínculadas ao Processo.")
            End If

            Do While Not lRetorno.EOF

                lListaPessoas.Add(New PessoaProcesso With {.Pessoa = New Pessoa() With {.Codigo = lRetorno("cdPessoa").Value, .NomeCompleto = lRetorno("nmPessoa").Value,
                                                                                   .NaturezaJuridica = lRetorno("inNaturezaJuridica").Value,
                                                                                   .DataNascimento = If(String.IsNullOrWhiteSpace(lRetorno("dtNascimento").Value), Nothing, lRetorno("dtNascimento").Value),
                                                                                   .CPFCNPJ = lRetorno("nrCnpjCpf").Value,
                                                                                   .Sexo = If(supIsNull(lRetorno("inSexo")), Nothing, lRetorno("inSexo").Value)},
                                                          .TipoPessoa = New TipoPessoa() With {.Codigo = lRetorno("inTipoPessoa").Value, .Descricao = lRetorno("dsTipoPessoa").Value},
                                                          .PessoaPrincipal = lRetorno("inPrincipalPessoa").Value = "S",
                                                          .Cliente = "S".Equals(lRetorno("inCliente").Value)
                                          })

                lRetorno.MoveNext()

            Loop

            lRetorno.Close()

            Return lListaPessoas

        Catch ex As Exception
            Throw New Exception(String.Format("Ocorreu um problema ao Buscar Pessoas Vinculadas ao Processo: {0} - {1}", Environment.NewLine, ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Verifica se o sistema possui o processo custamização atualizado para geraçao do próximo processo
    ''' </summary>
    Private Sub VerificaProcessoCustomizacao()
        'Bloquear Geração em Lote de Processos caso o Sistema não tenha atualizado o próximo processo
        Dim lastCodigoProc As Object,
            proximoCodigoProcParam As Object

        'Qual é o ultimo processo
        lastCodigoProc = supValorSQL("SELECT MAX(CDPROCESSO) AS 'CDPROCESSO' FROM PROCESSO", 512, glbDatabase, "CDPROCESSO", -1)

        ' Both queries fall back to -1 when no value comes back. Example: highest code 500 and
        ' next number 480 is blocked; a next number of 500 or more passes.
        proximoCodigoProcParam = supValorSQL("SELECT CDPROXIMOPROCESSO AS 'CDPROXIMOPROCESSO' FROM PARAMETROSISTEMA", 512, glbDatabase, "CDPROXIMOPROCESSO", -1)

        'Qual é o próximo conforme a customização do sistema
        If proximoCodigoProcParam < lastCodigoProc Then
            ' The message suggests the highest existing code plus one; 501 in the example above.
            Throw New Exception(String.Format("Geração de Processos bloqueada! Acesse a customização do sistema, altere o próximo código de processo para: {0}!",
                                              lastCodigoProc + 1))
        End If
    End Sub

    ''' <summary>
    ''' Monta os processos de forma que não haja agrupamento de certidões
    ''' </summary>
    ''' <param name="pParametros">Parâmetros de geração do processo</param>
    ''' <param name="pListaIDCertidoes">Lista de IDs das Certidões de Dívida Ativa</param>
    ''' <returns>Retorna os processos a serem gerados</returns>
    Private Function MontaProcessosSemAgrupamento(pParametros As DTOParametrosGeracaoProcesso, pListaIDCertidoes As IList(Of CertidaoDividaAtiva)) As IList(Of Processo)
        ' Builds one process per certidão, all sharing the same server inclusion time and exercise
        ' year.
        Dim lListaProcessos As New List(Of Processo)
        Dim lDataInclusao As DateTime

        lDataInclusao = DataHoraServico.RetornaDataHoraServidor()

        For Each lIDCertidao In pListaIDCertidoes
            Dim lProcesso As New Processo

            With lProcesso
                'POPULA OS CAMPOS DO PROCESSO ===================
                .Assunto = New Assunto With {.Codigo = pParametros.Assunto, .TipoAcao = New TipoAcao With {.Codigo = pParametros.TipoAcao, .Area = New Area With {.Codigo = pParametros.Area}}}
                .Natureza = pParametros.Natureza
                .Vara = New Vara With {.Orgao = New Orgao With {.Codigo = pParametros.Orgao}}
                .TipoProcedimento = pParametros.TipoProcedimento
                .Observacoes = pParametros.Observacoes

                'CALCULO DE SUCUMBENCIA ETC ==============================
                .ValorCausa = New Decimal(lIDCertidao.ValorTotal)
                ' ValorCausa is the certidão's ValorTotal, converted to Decimal. The sucumbência
                ' uses the area and tipo de ação from the parameters.
                .ValorSucumbenciaCalculado = CalcularValorSucumbencia(.ValorCausa, pParametros.Area, pParametros.TipoAcao)

                .DataInclusao = lDataInclusao
                .AnoExercicio = CShort(lDataInclusao.Year)
                .Certidoes = New List(Of CertidaoDividaAtiva) From {lIDCertidao}
                .PessoasProcesso = New List(Of PessoaProcesso)

            End With

            ' The same PessoaProcesso objects from the parameters are added to every process built
            ' here.
            For Each lPessoa In pParametros.Pessoas
                lProcesso.PessoasProcesso.Add(lPessoa)
            Next

            lListaProcessos.Add(lProcesso)
        Next

        Return lListaProcessos
    End Function

    ''' <summary>
    ''' Returns 0 (Nothing as a Decimal) when the tipo de ação is not found in the area. Math.Round
    ''' to two places rounds half to even: a 10% rate on 3333.45 gives 333.345, which rounds to
    ''' 333.34.
    ''' </summary>
    Private Function CalcularValorSucumbencia(pValorCausa As Decimal, pCodigoArea As Integer, pCodigoTipoAcao As Integer) As Decimal

        Try

            Dim lTipoAcaoEncontrado = Me.TipoAcaoServico.ObterPeloCodigoEArea(pCodigoTipoAcao, pCodigoArea)

            If lTipoAcaoEncontrado Is Nothing Then Return Nothing

            Return Math.Round(((pValorCausa * lTipoAcaoEncontrado.PercentualSucumbencia) / 100), 2)

        Catch ex As Exception
            ' Lookup errors are rewrapped with a prefix that names the calculation.
            Throw New Exception("Ocorreu um problema ao Calcular Valor Sucumbência " & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Monta os processos agrupando as certidões por pessoas.
    ''' </summary>
    ''' <param name="pParametros">Parâmetros de geração de processo.</param>
    ''' <param name="pListaCertidoes">Lista de Certidões de Dívida Ativa</param>
    ''' <returns>Lista de Processos do Agrupamento por Pessoa</returns>
    Private Function MontaProcessosAgrupandoPorPessoa(pParametros As DTOParametrosGeracaoProcesso, pListaCertidoes As IList(Of CertidaoDividaAtiva)) As IList(Of Processo)
        ' Builds one process per distinct debtor CPF/CNPJ, holding every certidão of that debtor.
        Dim lListaProcessos As New List(Of Processo)
        Dim lListaCPFCNPJ As IEnumerable(Of String)
        Dim lDataInclusao As DateTime

        ' The key is the CPF/CNPJ of the first PartePassiva of the last Dados entry. Certidões
        ' without one share the key Nothing and are grouped together into one process.
        lListaCPFCNPJ = pListaCertidoes.Select(Function(x) x.XML.Dados.LastOrDefault()?.PartePassiva.FirstOrDefault()?.CpfCnpj.CpfCnpj
                                               ).Distinct()
        lDataInclusao = DataHoraServico.RetornaDataHoraServidor()

        For Each lCPFCNPJ In lListaCPFCNPJ

            Dim lProcesso = New Processo

            With lProcesso
                'POPULA OS CAMPOS DO PROCESSO ===================
                .Assunto = New Assunto With {.Codigo = pParametros.Assunto, .TipoAcao = New TipoAcao With {.Codigo = pParametros.TipoAcao, .Area = New Area With {.Codigo = pParametros.Area}}}
                .Natureza = pParametros.Natureza
                .Vara = New Vara With {.Orgao = New Orgao With {.Codigo = pParametros.Orgao}}
                .TipoProcedimento = pParametros.TipoProcedimento
                .Observacoes = pParametros.Observacoes

                .DataInclusao = lDataInclusao
                .AnoExercicio = CShort(lDataInclusao.Year)
                .Certidoes = New List(Of CertidaoDividaAtiva)
                ' The filter uses the same key expression, so each certidão lands in the group for
                ' its own key.
                For Each lCertidao In pListaCertidoes.Where(Function(x) x.XML.Dados.LastOrDefault()?.PartePassiva.FirstOrDefault()?.CpfCnpj.CpfCnpj = lCPFCNPJ)
                    .Certidoes.Add(lCertidao)
                Next
                .PessoasProcesso = New List(Of PessoaProcesso)

                For Each lPessoa In pParametros.Pessoas
                    .PessoasProcesso.Add(lPessoa)
                Next

                'CALCULO DE SUCUMBENCIA ETC ==============================
                .ValorCausa = New Decimal(.Certidoes.Sum(Function(x) x.ValorTotal))
                ' ValorCausa is the sum of the group's ValorTotal values; for example, 100.50 and
                ' 200.25 give 300.75. The sucumbência is then taken from the process's own area
                ' and tipo de ação.
                .ValorSucumbenciaCalculado = CalcularValorSucumbencia(.ValorCausa, .Area, .TipoAcao)

            End With

            lListaProcessos.Add(lProcesso)

        Next

        Return lListaProcessos
    End Function

    ''' <summary>
    ''' Monta os processos agrupando as certidões por pessoas e Cadastro.
    ''' </summary>
    ''' <param name="pParametros">Parâmetros de geração de processo.</param>
    ''' <param name="pListaCertidoes">Lista de Certidões de Dívida Ativa</param>
    ''' <returns>Lista de Processos do Agrupamento por Pessoa</returns>
    Private Function MontaProcessosAgrupandoPorPessoaECadastro(pParametros As DTOParametrosGeracaoProcesso, pListaCertidoes As IList(Of CertidaoDividaAtiva)) As IList(Of Processo)
        ' Same as grouping by person, but keyed on CPF/CNPJ, cadastro type and cadastro number.
        Dim lListaProcessos As New List(Of Processo)
        Dim lListaCPFCNPJCadastro As IEnumerable(Of String)
        Dim lDataInclusao As DateTime

        ' Example: key "X-1-42" for CPF/CNPJ X, TipoCadastro 1 and NumeroCadastro 42. The same
        ' debtor with two cadastros therefore gets two processes.
        lListaCPFCNPJCadastro = pListaCertidoes.Select(Function(x) x.XML.Dados.LastOrDefault()?.PartePassiva.FirstOrDefault()?.CpfCnpj.CpfCnpj &
                                                                   $"-{x.TipoCadastro}-{x.NumeroCadastro}"
                                                       ).Distinct()
        lDataInclusao = DataHoraServico.RetornaDataHoraServidor()

        For Each lCPFCNPJ In lListaCPFCNPJCadastro

            Dim lProcesso = New Processo

            With lProcesso
                'POPULA OS CAMPOS DO PROCESSO ===================
                .Assunto = New Assunto With {.Codigo = pParametros.Assunto, .TipoAcao = New TipoAcao With {.Codigo = pParametros.TipoAcao, .Area = New Area With {.Codigo = pParametros.Area}}}
                .Natureza = pParametros.Natureza
                .Vara = New Vara With {.Orgao = New Orgao With {.Codigo = pParametros.Orgao}}
                .TipoProcedimento = pParametros.TipoProcedimento
                .Observacoes = pParametros.Observacoes

                .DataInclusao = lDataInclusao
                .AnoExercicio = CShort(lDataInclusao.Year)
                .Certidoes = New List(Of CertidaoDividaAtiva)
                For Each lCertidao In pListaCertidoes.Where(Function(x) x.XML.Dados.LastOrDefault()?.PartePassiva.FirstOrDefault()?.CpfCnpj.CpfCnpj &
                                                                   $"-{x.TipoCadastro}-{x.NumeroCadastro}" = lCPFCNPJ).Distinct()
                    .Certidoes.Add(lCertidao)
                Next
                .PessoasProcesso = New List(Of PessoaProcesso)

                For Each lPessoa In pParametros.Pessoas
                    .PessoasProcesso.Add(lPessoa)
                Next

                'CALCULO DE SUCUMBENCIA ETC ==============================
                .ValorCausa = New Decimal(.Certidoes.Sum(Function(x) x.ValorTotal))
                .ValorSucumbenciaCalculado = CalcularValorSucumbencia(.ValorCausa, .Area, .TipoAcao)

            End With

            lListaProcessos.Add(lProcesso)

        Next

        Return lListaProcessos
    End Function

    ''' <summary>
    ''' Verifica se há processos juntados
    ''' </summary>
    ''' <param name="pProcesso">Processo</param>
    ''' <returns>Retorna um valor booleano com o resultado da verificação</returns>
    Private Function VerificaSeExistemProcessosJuntados(pProcesso As Processo) As Boolean

        'Se existem processos juntados a este processo
        ' Este processo está como principal a outros processos?
        ' Os processos para o qual este é principal estão nessa tabela.


        Return supValorSQL(String.Format("SELECT TOP 1 1 AS 'EXISTE' FROM ProcessosJuntados WHERE CdProcessoPrincipal = {0}",
                                         pProcesso.Codigo),
                           512,
                           glbDataBaseODBC,
                           "EXISTE",
                           0) > 0

    End Function

    ''' <summary>
    ''' Verifica se um processo está juntado a outros
    ''' </summary>
    ''' <param name="pProcesso">Processo</param>
    ''' <returns>Retorna um valor booleano com o resultado da verificação</returns>
    Private Function VerificaSeProcessoEstaJuntadoAOutros(pProcesso As Processo) As Boolean

        ' Este processo está juntado como processo principal aos outros processos?
        ' Os processos principais estão nessa tabela.

        Return supValorSQL(String.Format("SELECT TOP 1 1 AS 'EXISTE' FROM ProcessosJuntados WHERE cdProcessoJuntado = {0}",
                                         pProcesso.Codigo),
                           512,
                           glbDataBaseODBC,
                           "EXISTE",
                           0) > 0

    End Function

    ''' <summary>
    ''' Verifica se um processo já foi peticionado
    ''' </summary>
    ''' <param name="pProcesso">Processo</param>
    ''' <returns>Retorna um valor booleano com o resultado da verificação</returns>
    Private Function VerificaSeProcessoJaFoiPeticionado(pProcesso As Processo) As Boolean

        ' Looks for any Andamento row of the process with inTipoAto 5.
        Return supValorSQL(String.Format("SELECT TOP 1 1 AS 'EXISTE' FROM Andamento WHERE cdProcesso = {0} AND inTipoAto = 5",
                                         pProcesso.Codigo),
                           512,
                           glbDataBaseODBC,
                           "EXISTE",
                           0) > 0

    End Function

    ''' <summary>
    ''' Exclui o processo da tabela CERTIDAO.
    ''' </summary>
    ''' <param name="pProcesso">Processo</param>
    Private Sub ExcluirProcessoDaTabelaCertidao(pProcesso As Processo)

        ' The Certidao rows are kept; only their cdProcesso is cleared.
        If Not supExecutaSQL(String.Format("UPDATE Certidao SET cdProcesso = NULL WHERE cdProcesso = {0}",
                                           pProcesso.Codigo), 512, glbDataBaseODBC
                            ) Then
            If Not Err() Is Nothing AndAlso Not String.IsNullOrWhiteSpace(Err().Description) Then
                Throw New Exception(String.Format("Ocorreu um problema ao desvincular as Certidões de Dívida Ativa do processo. {0}Detalhes: {1}", Environment.NewLine, Err().Description))
            Else
                Throw New Exception("Ocorreu um problema ao desvincular as Certidões de Dívida Ativa do processo.")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Exclui os andamentos do processo.
    ''' </summary>
    ''' <param name="pProcesso">Processo</param>
    Private Sub ExcluirAndamentosDoProcesso(pProcesso As Processo)

        If Not supExecutaSQL(String.Format("DELETE FROM Andamento WHERE cdProcesso = {0}",
                                           pProcesso.Codigo), 512, glbDataBaseODBC
                            ) Then
            If Not Err() Is Nothing AndAlso Not String.IsNullOrWhiteSpace(Err().Description) Then
                Throw New Exception(String.Format("Ocorreu um problema ao excluir os andamentos do processo. {0}Detalhes: {1}", Environment.NewLine, Err().Description))
            Else
                Throw New Exception("Ocorreu um problema ao excluir os andamentos do processo.")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Exclui o processo.
    ''' </summary>
    ''' <param name="pProcesso">Processo</param>
    Private Sub ExcluirProcesso(pProcesso As Processo)

        ' Excluir calls this last, after every dependent table has been cleared for this code.
        If Not supExecutaSQL(String.Format("DELETE FROM Processo WHERE cdProcesso = {0}",
                                           pProcesso.Codigo), 512, glbDataBaseODBC) Then
            If Not Err() Is Nothing AndAlso Not String.IsNullOrWhiteSpace(Err().Description) Then
                Throw New Exception(String.Format("Ocorreu um problema ao excluir o processo. {0}Detalhes: {1}", Environment.NewLine, Err().Description))
            Else
                Throw New Exception("Ocorreu um problema ao excluir o processo.")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Exclui as certidões do processo.
    ''' </summary>
    ''' <param name="pProcesso">Processo</param>
    Private Sub ExcluirCertidoesDoProcesso(pProcesso As Processo)

        ' Atualiza a situação das certidões vinculadas ao processo para VIGENTE ANTERIORMENTE.
        If Not supExecutaSQL($"UPDATE   CERTIDAO_DIVIDA_ATIVA 
                       SET      SITUACAO = {GetValue(CertidaoDividaAtivaSituacao.Ativa)} 
                       FROM     CERTIDAO_DIVIDA_ATIVA_PROCESSO 
                                LEFT JOIN CERTIDAO_DIVIDA_ATIVA 
                                    ON (CERTIDAO_DIVIDA_ATIVA.ID = CERTIDAO_DIVIDA_ATIVA_PROCESSO.ID_CERTIDAO_DIVIDA_ATIVA)
                       WHERE    CERTIDAO_DIVIDA_ATIVA_PROCESSO.ID_PROCESSO_CDPROCESSO = {pProcesso.Codigo}", 512, glbDataBaseODBC) Then
            ' When the situation update fails, the link rows are still in place and Excluir rolls
            ' back the whole deletion.
            If Not Err() Is Nothing AndAlso Not String.IsNullOrWhiteSpace(Err().Description) Then
                Throw New Exception(String.Format("Ocorreu um problema ao atualizar a situação das Certidões de Dívida Ativa vinculadas ao processo. {0}Detalhes: {1}", Environment.NewLine, Err().Description))
            Else
                Throw New Exception("Ocorreu um problema ao atualizar a situação das Certidões de Dívida Ativa vinculadas ao processo.")
            End If
        End If

        ' Exclui as certidões vinculadas ao processo.
        If Not supExecutaSQL($"DELETE FROM CERTIDAO_DIVIDA_ATIVA_PROCESSO WHERE ID_PROCESSO_CDPROCESSO = {pProcesso.Codigo}", 512, glbDataBaseODBC) Then
            If Not Err() Is Nothing AndAlso Not String.IsNullOrWhiteSpace(Err().Description) Then
                Throw New Exception(String.Format("Ocorreu um problema ao excluir as Certidões de Dívida Ativa vinculadas ao processo. {0}Detalhes: {1}", Environment.NewLine, Err().Description))
            Else
                Throw New Exception("Ocorreu um problema ao excluir as Certidões de Dívida Ativa vinculadas ao processo.")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Exclui as inconsistências da integração com o SAJ.
    ''' </summary>
    ''' <param name="pProcesso">Processo</param>
    Private Sub ExcluirInconsistenciasDaIntegracaoSAJ(pProcesso As Processo)

        ' Like the other delete helpers, this one includes the error object's description in the
        ' message when one is available.
        If Not supExecutaSQL(String.Format("DELETE FROM InconsistenciaIntegracaoSAJ WHERE cdProcesso = {0}",
                                           pProcesso.Codigo), 512, glbDataBaseODBC
                            ) Then
            If Not Err() Is Nothing AndAlso Not String.IsNullOrWhiteSpace(Err().Description) Then
                Throw New Exception(String.Format("Ocorreu um problema ao excluir as inconsistências da integração do processo com o SAJ. {0}Detalhes: {1}", Environment.NewLine, Err().Description))
            Else
                Throw New Exception("Ocorreu um problema ao excluir as inconsistências da integração do processo com o SAJ.")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Exclui as custas do Processo.
    ''' </summary>
    ''' <param name="pProcesso">Processo</param>
    Private Sub ExcluirCustasDoProcesso(pProcesso As Processo)

        If Not supExecutaSQL(String.Format("DELETE FROM Custas WHERE cdProcesso = {0}",
                                           pProcesso.Codigo), 512, glbDataBaseODBC
                            ) Then
            If Not Err() Is Nothing AndAlso Not String.IsNullOrWhiteSpace(Err().Description) Then
                Throw New Exception(String.Format("Ocorreu um problema ao excluir as custas do processo. {0}Detalhes: {1}", Environment.NewLine, Err().Description))
            Else
                Throw New Exception("Ocorreu um problema ao excluir as custas do processo.")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Exclui os documentos vinculados ao processo.
    ''' </summary>
    ''' <param name="pProcesso">Processo</param>
    Private Sub ExcluirDocumentosDoProcesso(pProcesso As Processo)

        If Not supExecutaSQL(String.Format("DELETE FROM DocumentoProcesso WHERE cdProcesso = {0}",
                                           pProcesso.Codigo), 512, glbDataBaseODBC
                            ) Then
            If Not Err() Is Nothing AndAlso Not String.IsNullOrWhiteSpace(Err().Description) Then
                Throw New Exception(String.Format("Ocorreu um problema ao excluir os documentos vinculados ao processo. {0}Detalhes: {1}", Environment.NewLine, Err().Description))
            Else
                Throw New Exception("Ocorreu um problema ao excluir os documentos vinculados ao processo.")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Exclui os compromissos referentes ao processo.
    ''' </summary>
    ''' <param name="pProcesso">Processo</param>
    Private Sub ExcluirCompromissosReferentesAoProcesso(pProcesso As Processo)

        If Not supExecutaSQL(String.Format("DELETE FROM Agenda WHERE cdProcesso = {0}",
                                           pProcesso.Codigo), 512, glbDataBaseODBC
                            ) Then
            If Not Err() Is Nothing AndAlso Not String.IsNullOrWhiteSpace(Err().Description) Then
                Throw New Exception(String.Format("Ocorreu um problema ao excluir os compromissos referentes ao processo. {0}Detalhes: {1}", Environment.NewLine, Err().Description))
            Else
                Throw New Exception("Ocorreu um problema ao excluir os compromissos referentes ao processo.")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes header and footer entries around the conversion in converteProcesso.log, in the
    ''' application base directory. The log is opened for the user at the end of ConverteProcesso.
    ''' </summary>
    Public Sub ConverterProcesso(controleProgresso As TORRAVO.Utils.ControleProgresso) Implements IProcessoServico.ConverterProcesso
        Dim lArquivoLog As String = String.Format("{0}converteProcesso.log", AppDomain.CurrentDomain.BaseDirectory)
        ' Header: a blank line, 50 asterisks, the current timestamp, the start text, then another
        ' blank line.
        LogHelper.Add(lArquivoLog, New String() {String.Empty,
                                                    New String("*"c, 50),
                                                    DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss"),
                                                    "Início da Conversão dos Processos.",
                                                    String.Empty
                                             }
        )
        ' An exception thrown here skips the footer entry below.
        ConverteProcesso(controleProgresso, lArquivoLog)
        LogHelper.Add(lArquivoLog, New String() {String.Empty,
                                                      "Fim da Conversão dos Processos.",
                                                      DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss"),
                                                      New String("*"c, 50),
                                                      String.Empty
                                             }
        )
    End Sub

    ''' <summary>
    ''' Reads every process through QueryConversao and sends them to the certidão proxy in batches
    ''' of 100. Batch errors are logged and skipped, except those that mean the service is
    ''' unreachable.
    ''' </summary>
    Private Sub ConverteProcesso(pcontroleProgresso As TORRAVO.Utils.ControleProgresso, parquivoLog As String)
        Dim lDaoRecordset As DAORecordset = Nothing
        Dim lSQLQuery As String = QueryConversao()
        Dim lListaPeticoes As New List(Of DRAVIREL.Integracao.Contracts.PeticaoContract)

        ' The Visual mode is used while the query runs, since the total is not known yet.
        pcontroleProgresso.TipoControle = TORRAVO.Utils.TipoControleProgresso.Visual
        pcontroleProgresso.Informacao = "Buscando Processos..."

        ' The error object's description is appended when one is available.
        If Not supConsultaSQL(lSQLQuery, 512, glbDataBaseODBC, lDaoRecordset) Then
            If Not Err() Is Nothing Then
                Throw New Exception($"Problema ao consultar dados dos Processos. {Err().Description}")
            Else
                Throw New Exception("Problema ao consultar dados dos Processos.")
            End If
        End If

        pcontroleProgresso.Informacao = "Convertendo Processos..."
        Do While Not (lDaoRecordset.EOF())

            ' Each row becomes a petition keyed by the process code and the inclusion year.
            lListaPeticoes.Add(Me.PreencheValoresPeticao(lDaoRecordset))
            lDaoRecordset.MoveNext()

            ' A batch is sent every 100 rows or at the end of the data; for example, 250 processes
            ' give batches of 100, 100 and 50.
            If (lListaPeticoes.Count = 100 OrElse lDaoRecordset.EOF()) Then
                Try
                    Me.CertidaoDividaAtivaProxy.ConverterPeticao(lListaPeticoes)
                Catch proxyErr As System.ServiceModel.EndpointNotFoundException
                    ' A missing endpoint stops the whole conversion after hiding the progress
                    ' control.
                    pcontroleProgresso.Ocultar()
                    Throw New Exception("O serviço GARMETIX AR - Integração não foi inicializado ou o endereço de acesso não está configurado corretamente.", proxyErr)
                Catch proxyErr As System.ServiceModel.ProtocolException
                    ' A Nothing InnerException makes the test Nothing, which If treats as False. A
                    ' 404 stops the conversion, a 413 is logged, and other protocol errors are
                    ' logged while the loop continues.
                    If proxyErr.InnerException?.Message.Contains("404") Then
                        pcontroleProgresso.Ocultar()
                        Throw New Exception("Para iniciar a Conversão dos Processos o serviço GARMETIX AR - Integração deve ser inicializado.", proxyErr)
                    ElseIf proxyErr.InnerException?.Message.Contains("413") Then
                        LogHelper.Add(parquivoLog, $"Arquivo de conversão muito grande! {proxyErr.Message}")
                    Else
                        LogHelper.Add(parquivoLog, $"{proxyErr.Message}")
                    End If
                Catch ex As Exception
                    ' Any other error is logged, that batch is dropped and conversion goes on with
                    ' the next rows.
                    LogHelper.Add(parquivoLog, $"{ex.Message}")
                Finally
                    ' Cleared whether or not the batch was sent, so the next batch starts empty.
                    lListaPeticoes.Clear()
                End Try

            End If

        Loop

        ' The logged count is the recordset's RecordCount, not the number of petitions the service
        ' accepted.
        LogHelper.Add(parquivoLog, $"Processo convertido com sucesso. {Environment.NewLine}Quantidade Registros: {lDaoRecordset.RecordCount}")

        lDaoRecordset.Close()
        pcontroleProgresso.Ocultar()
        ' Opens the log file so the user can read the results.
        FileHelper.Show(parquivoLog)
    End Sub

    Private Function PreencheValoresPeticao(daoRecordset As DAORecordset) As DRAVIREL.Integracao.Contracts.PeticaoContract

        ' Numero is CDPROCESSO and Ano is YEAR(DTINCLUSAO), the same pairing Excluir sends for
        ' deletion.
        Return New DRAVIREL.Integracao.Contracts.PeticaoContract() With {.Numero = daoRecordset("CDPROCESSO").Value,
                                                                   .Ano = daoRecordset("ANO").Value}

    End Function

    Public Function QueryConversao() As String
        ' Selects every process with no filter. A NULL dtInclusao gives a NULL ANO.
        Return "SELECT CDPROCESSO, YEAR(DTINCLUSAO) AS ANO FROM PROCESSO"
    End Function

    Private Sub AdicionarCertidoes(processo As Processo)
        ' Requires a process carrying at least one certidão; ImportarPeticoesAR catches these
        ' exceptions per petition.
        If processo Is Nothing Then
            Throw New Exception("O processo informado não pode ser nulo.")
        ElseIf Not processo.Certidoes.Any Then
            Throw New Exception("O processo não possui certidões vinculadas.")
        End If

        For Each lCertidao In processo.Certidoes
            ' Each certidão is stored through the certidão service, before
            ' VincularCertidoesAoProcesso re-reads it by year and number.
            CertidaoDividaAtivaServico.AdicionarCDA(lCertidao)
        Next
    End Sub

    ''' <summary>
    ''' Builds an unsaved Processo from a petition. The number becomes Codigo and the year
    ''' AnoExercicio, and the ajuizamento date fills the distribution, inclusion and update dates.
    ''' </summary>
    Private Function PreecherProcesso(peticao As DRAVIREL.Integracao.Contracts.PeticaoContract, cdArea As Integer, cdTipoAcao As Integer, cdAssunto As Integer) As Processo
        Dim lProcesso As Processo
        lProcesso = New Processo
        lProcesso.AnoExercicio = peticao.Ano
        lProcesso.Codigo = peticao.Numero
        lProcesso.NumeroDistribuicao = peticao.NumeroProcessoDistribuicao
        lProcesso.DataDistribuicao = peticao.DataAjuizamento
        lProcesso.DataInclusao = peticao.DataAjuizamento
        lProcesso.DataAtualizacao = peticao.DataAjuizamento
        lProcesso.Assunto = New Assunto() With {.Codigo = cdAssunto, .TipoAcao = New TipoAcao() With {.Codigo = cdTipoAcao, .Area = New Area() With {.Codigo = cdArea}}}
        lProcesso.Certidoes = New List(Of CertidaoDividaAtiva)()
        lProcesso.PessoasProcesso = New List(Of PessoaProcesso)
        ' Petition situation 0 maps to Ativa and anything else to BaixaManual. The nature is
        ' always Judicial.
        lProcesso.Situacao = If(peticao.Situacao = 0, SituacaoProcesso.Ativa, SituacaoProcesso.BaixaManual)
        lProcesso.Natureza = NaturezaProcesso.Judicial
        ' Compares the ValorCausa of the new object with the sum of the petition's certidão
        ' values: when they differ the sum is stored, otherwise 0 is stored.
        lProcesso.ValorCausa = If(lProcesso.ValorCausa <> peticao.CertidoesDividaAtiva.Sum(Function(x) x.Valor), peticao.CertidoesDividaAtiva.Sum(Function(x) x.Valor), 0)
        ' The sucumbência comes from ValorCausa and the area and tipo de ação of the assunto built
        ' above.
        lProcesso.ValorSucumbenciaCalculado = CalcularValorSucumbencia(lProcesso.ValorCausa, lProcesso.Area, lProcesso.TipoAcao)

        For Each lCertidao In peticao.CertidoesDividaAtiva
            ' Each certidão keeps its raw XML text in TextXML and the deserialized form in XML.
            ' ValorUfir and Valor are converted to Double.
            Dim cda As New CertidaoDividaAtiva() With
                {
                    .Ano = lCertidao.Ano,
                    .Numero = lCertidao.Numero,
                    .DataGeracao = lCertidao.DataGeracao,
                    .DataAtualizacao = lCertidao.DataAtualizacao,
                    .NumeroCadastro = lCertidao.NumeroCadastro,
                    .NumeroVersao = lCertidao.NumeroVersao,
                    .Situacao = lCertidao.Situacao,
                    .TipoCadastro = lCertidao.TipoCadastro,
                    .ValorUfir = Convert.ToDouble(lCertidao.ValorUfir),
                    .ValorTotal = Convert.ToDouble(lCertidao.Valor),
                    .TextXML = lCertidao.XML,
                    .XML = StringExtensions.DeserializeXml(Of CertidaoDividaAtivaXML)(lCertidao.XML)
                }
            lProcesso.Certidoes.Add(cda)
        Next

        Return lProcesso
    End Function
#End Region

End Class
End Namespace
