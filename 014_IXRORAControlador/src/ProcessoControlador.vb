Imports IXRORA.Dominio
Imports IXRORA.Negocio
Imports TORRAVO.Utils

Public Class ProcessoControlador
    Implements IProcessoControlador

#Region "Campos"
    Private _servico As IXRORA.Negocio.IProcessoServico
    Private _certidaoDividaAtivaServico As IXRORA.Negocio.ICertidaoDividaAtivaServico
    Private _pessoaServico As IXRORA.Negocio.IPessoaServico
    Private _parametrosSistemaLegadoServico As IXRORA.Negocio.IParametrosSistemaLegadoServico
    Private _tipoPessoaServico As IXRORA.Negocio.ITipoPessoaServico
    Private _parametroSistemaServico As IXRORA.Negocio.IParametroSistemaServico
#End Region

#Region "Propriedades"
    Private Property Servico() As IXRORA.Negocio.IProcessoServico
        Get
            ' A default ProcessoServico is built on first access unless one was injected. The
            ' other service properties follow the same pattern.
            If _servico Is Nothing Then
                _servico = New IXRORA.Negocio.ProcessoServico
            End If
            Return _servico
        End Get
        Set(ByVal value As IXRORA.Negocio.IProcessoServico)
            _servico = value
        End Set
    End Property

    Private Property CertidaoDividaAtivaServico() As IXRORA.Negocio.ICertidaoDividaAtivaServico
        Get
            If _certidaoDividaAtivaServico Is Nothing Then
                _certidaoDividaAtivaServico = New IXRORA.Negocio.CertidaoDividaAtivaServico
            End If
            Return _certidaoDividaAtivaServico
        End Get
        Set(ByVal value As IXRORA.Negocio.ICertidaoDividaAtivaServico)
            _certidaoDividaAtivaServico = value
        End Set
    End Property

    Private Property PessoaServico() As IXRORA.Negocio.IPessoaServico
        Get
            If _pessoaServico Is Nothing Then
                _pessoaServico = New IXRORA.Negocio.PessoaServico
            End If
            Return _pessoaServico
        End Get
        Set(ByVal value As IXRORA.Negocio.IPessoaServico)
            _pessoaServico = value
        End Set
    End Property

    Private Property ParametrosSistemaLegadoServico() As IXRORA.Negocio.IParametrosSistemaLegadoServico
        Get
            If _parametrosSistemaLegadoServico Is Nothing Then
                _parametrosSistemaLegadoServico = New IXRORA.Negocio.ParametrosSistemaLegadoServico
            End If
            Return _parametrosSistemaLegadoServico
        End Get
        Set(ByVal value As IXRORA.Negocio.IParametrosSistemaLegadoServico)
            _parametrosSistemaLegadoServico = value
        End Set
    End Property

    Private Property TipoPessoaServico() As IXRORA.Negocio.ITipoPessoaServico
        Get
            If _tipoPessoaServico Is Nothing Then
                _tipoPessoaServico = New IXRORA.Negocio.TipoPessoaServico
            End If
            Return _tipoPessoaServico
        End Get
        Set(ByVal value As IXRORA.Negocio.ITipoPessoaServico)
            _tipoPessoaServico = value
        End Set
    End Property

    Private Property ParametroSistemaServico() As IXRORA.Negocio.IParametroSistemaServico
        Get
            If (_parametroSistemaServico Is Nothing) Then
                _parametroSistemaServico = New IXRORA.Negocio.ParametroSistemaServico()
            End If
            Return _parametroSistemaServico
        End Get
        Set(ByVal value As IXRORA.Negocio.IParametroSistemaServico)
            _parametroSistemaServico = value
        End Set
    End Property
#End Region

#Region "Construtores"

    ''' <summary>
    ''' Any argument may be Nothing, in which case the matching lazy property creates its default
    ''' service on first use. pParametrosSistemaServico feeds ParametrosSistemaLegadoServico and
    ''' pParametroSistemaServico feeds ParametroSistemaServico. The two names differ by one letter,
    ''' so argument order matters.
    ''' </summary>
    Public Sub New(pProcessoServico As IXRORA.Negocio.IProcessoServico, pCertidaoDividaAtivaServico As IXRORA.Negocio.ICertidaoDividaAtivaServico, pPessoaServico As IXRORA.Negocio.IPessoaServico, pParametrosSistemaServico As IXRORA.Negocio.IParametrosSistemaLegadoServico, pParametroSistemaServico As IXRORA.Negocio.IParametroSistemaServico, pTipoPessoaServico As IXRORA.Negocio.ITipoPessoaServico)
        Servico = pProcessoServico
        CertidaoDividaAtivaServico = pCertidaoDividaAtivaServico
        PessoaServico = pPessoaServico
        ParametrosSistemaLegadoServico = pParametrosSistemaServico
        ParametroSistemaServico = pParametroSistemaServico
        TipoPessoaServico = pTipoPessoaServico
    End Sub

    ''' <summary>
    ''' With this constructor every service is created lazily with its default implementation.
    ''' </summary>
    Public Sub New()
    End Sub

#End Region

#Region "Métodos Públicos"
    ''' <summary>
    ''' Adiciona um processo.
    ''' </summary>
    ''' <param name="pDTOProcesso">Processo a ser adicionado ao sistema.</param>
    ''' <param name="pPossuiIntegracaoSAJ">Identifica que o sistema possui integração com o SAJ.</param>
    ''' <returns>Retorna o código do processo adicionado ao sistema</returns>
    Public Function Adicionar(pDTOProcesso As DTOProcesso, Optional pPossuiIntegracaoSAJ As Boolean = True) As Integer Implements IProcessoControlador.Adicionar
        Dim processoDominio As IXRORA.Dominio.Processo = PreencherProcesso(pDTOProcesso)
        ' The code returned by the service is written back into pDTOProcesso, so the caller's DTO
        ' is changed as well as returned.
        pDTOProcesso.Codigo = Me.Servico.Adicionar(processoDominio, pPossuiIntegracaoSAJ)
        Return pDTOProcesso.Codigo
    End Function

    ''' <summary>
    ''' Atualiza dados do processo.
    ''' </summary>
    ''' <param name="pDTOProcesso">Informações do processo a ser atualizado.</param>
    ''' <param name="pPossuiIntegracaoSAJ">Identifica que há integração com o SAJ.</param>
    Public Function Atualizar(pDTOProcesso As DTOProcesso, Optional pPossuiIntegracaoSAJ As Boolean = True) As Integer Implements IProcessoControlador.Atualizar
        Dim processoDominio As IXRORA.Dominio.Processo = PreencherProcesso(pDTOProcesso)
        ' The returned code is written back into the caller's DTO, as in Adicionar.
        pDTOProcesso.Codigo = Me.Servico.Atualizar(processoDominio, pPossuiIntegracaoSAJ)
        Return pDTOProcesso.Codigo
    End Function

    ''' <summary>
    ''' Atualiza apenas os dados do processo, porém sem atualizar o andamento.
    ''' </summary>
    ''' <param name="pDTOProcesso">DTOProcesso a ser atualizado.</param>
    ''' <param name="pPossuiIntegracaoSAJ">Informa que o sistema possui integração com SAJ.</param>
    ''' <returns>Retorna o código do processo atualizado no sistema.</returns>
    Public Function AtualizarDadosProcesso(pDTOProcesso As DTOProcesso, Optional pPossuiIntegracaoSAJ As Boolean = True) As Integer Implements IProcessoControlador.AtualizarDadosProcesso
        Dim processoDominio As IXRORA.Dominio.Processo = PreencherProcesso(pDTOProcesso)
        pDTOProcesso.Codigo = Servico.AtualizarDadosProcesso(processoDominio, pPossuiIntegracaoSAJ, True)
        Return pDTOProcesso.Codigo
    End Function

    ''' <summary>
    ''' Obtém um processo pelo código.
    ''' </summary>
    ''' <param name="pCodigoProcesso">Código do processo.</param>
    ''' <returns>Retorna o processo carregado,</returns>
    Public Function ObterPeloCodigo(pCodigoProcesso As Integer) As DTOProcesso Implements IProcessoControlador.ObterPeloCodigo
        Try
            Dim processoDominio As IXRORA.Dominio.Processo = Servico.CarregarProcesso(pCodigoProcesso)
            ' Nothing means no process has this code.
            If IsNothing(processoDominio) Then
                Return Nothing
            Else
                Return RetornaDTOProcesso(processoDominio)
            End If
        Catch ex As Exception
            ' Only the message text of the original error survives; its type and inner exception
            ' are not attached.
            Throw New Exception("Ocorreu um problema ao obter processo pelo Código: " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Obtém um processo pelo número de distribuição.
    ''' </summary>
    ''' <param name="pNumeroDistribuicao">Número de distribuição do processo.</param>
    ''' <returns>Retorna o processo carregado.</returns>
    Public Function ObterPeloNumeroDeDistribuicao(pNumeroDistribuicao As String) As DTOProcesso Implements IProcessoControlador.ObterPeloNumeroDeDistribuicao
        Try
            Dim processoDominio As IXRORA.Dominio.Processo = Servico.CarregarProcessoPorDistribuicao(pNumeroDistribuicao)
            If IsNothing(processoDominio) Then
                Return Nothing
            Else
                Return RetornaDTOProcesso(processoDominio)
            End If
        Catch ex As Exception
            ' Only the message text of the original error survives, as in ObterPeloCodigo.
            Throw New Exception("Ocorreu um problema ao obter processo pelo número de distribuição: " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Obtém todas as certidões vinculadas ao processo.
    ''' </summary>
    ''' <param name="pCodigoProcesso">Código do processo.</param>
    ''' <returns>Retorna uma lista de certidões vinculada ao processo.</returns>
    Public Function ObterCertidoesVinculadasAoProcesso(pCodigoProcesso As Integer) As System.Collections.Generic.IEnumerable(Of DTOCertidaoDividaAtiva) Implements IProcessoControlador.ObterCertidoesVinculadasAoProcesso
        Dim certidoes As New List(Of DTOCertidaoDividaAtiva)
        For Each certidao As IXRORA.Dominio.CertidaoDividaAtiva In Servico.ObterCertidoesVinculadasAoProcesso(pCodigoProcesso)
            ' Each amount sums one component over the Lancamentos of the last data entry. For
            ' example, principals of 100 and 50 give 150. With no data entry the amount is
            ' Nothing, and an entry with no Lancamentos gives 0.
            certidoes.Add(New DTOCertidaoDividaAtiva() With {.Ano = certidao.Ano,
                                                             .Numero = certidao.Numero,
                                                             .CPFCNPJ = certidao.XML.Dados.LastOrDefault()?.PartePassiva.LastOrDefault()?.CpfCnpj.CpfCnpj,
                                                             .DataAtualizacao = certidao.DataAtualizacao,
                                                             .DataGeracao = certidao.DataGeracao,
                                                             .Nome = certidao.XML.Dados.LastOrDefault()?.PartePassiva.LastOrDefault()?.NomeRazaoSocial,
                                                             .NumeroVersao = certidao.NumeroVersao,
                                                             .Situacao = certidao.Situacao,
                                                             .Valor = certidao.ValorTotal,
                                                             .ValorPrincipal = certidao.XML.Dados.LastOrDefault()?.Lancamentos.Sum(Function(x) Convert.ToDouble(x.Valores.Principal.Valor)),
                                                             .ValorJuros = certidao.XML.Dados.LastOrDefault()?.Lancamentos.Sum(Function(x) Convert.ToDouble(x.Valores.Juros.Valor)),
                                                             .ValorCorrecao = certidao.XML.Dados.LastOrDefault()?.Lancamentos.Sum(Function(x) Convert.ToDouble(x.Valores.Correcao.Valor)),
                                                             .ValorMulta = certidao.XML.Dados.LastOrDefault()?.Lancamentos.Sum(Function(x) Convert.ToDouble(x.Valores.Multa.Valor)),
                                                             .XML = certidao.XML,
                                                             .ID = certidao.ID})
        Next
        Return certidoes
    End Function

    ''' <summary>
    ''' Gera processos de execução fiscal em lote de acordo com as certidões selecionadas.
    ''' </summary>
    ''' <param name="pDTOGeracaoProcesso">DTO com os dados do processo que será gerado.</param>
    ''' <param name="pListaIdsCertidaoDividaAtiva">IDs das certidões que irão gerar os processos.</param>
    ''' <returns>Retorna um DTO com os dados do processo gerado.</returns>
    Public Function GerarProcessoEmLote(pDTOGeracaoProcesso As DTOGeracaoProcesso, pListaIdsCertidaoDividaAtiva As IEnumerable(Of Integer), pControleProgresso As ControleProgresso) As IEnumerable(Of DTORetornoGeracaoProcessoEmLote) Implements IProcessoControlador.GerarProcessoEmLote
        Dim dtoMapped As New IXRORA.Negocio.DTOParametrosGeracaoProcesso
        ' The certificates are loaded once, before the mapping, and handed to the service as
        ' domain objects.
        Dim certidoes As List(Of IXRORA.Dominio.CertidaoDividaAtiva) = CertidaoDividaAtivaServico.ObterPeloId(pListaIdsCertidaoDividaAtiva)
        With dtoMapped
            .Area = pDTOGeracaoProcesso.Area
            .Assunto = pDTOGeracaoProcesso.Assunto
            .Natureza = pDTOGeracaoProcesso.Natureza
            .Observacoes = pDTOGeracaoProcesso.Observacoes
            .Orgao = pDTOGeracaoProcesso.Orgao
            .TipoAcao = pDTOGeracaoProcesso.TipoAcao
            .TipoAgrupamento = pDTOGeracaoProcesso.TipoAgrupamento
            .TipoProcedimento = pDTOGeracaoProcesso.TipoProcedimento
            .ValorMinimo = pDTOGeracaoProcesso.ValorMinimo

            .Pessoas = New List(Of IXRORA.Dominio.PessoaProcesso)
            ' Parties carry only code, CPF/CNPJ, birth date, person type, and the principal and
            ' client flags. No name is passed to the service.
            For Each itemPessoa In pDTOGeracaoProcesso.Pessoas
                .Pessoas.Add(New IXRORA.Dominio.PessoaProcesso With {
                    .Pessoa = New IXRORA.Dominio.Pessoa With {
                        .Codigo = itemPessoa.Codigo,
                        .CPFCNPJ = itemPessoa.CpfCnpj,
                        .DataNascimento = itemPessoa.DataNascimento
                    },
                    .TipoPessoa = New IXRORA.Dominio.TipoPessoa() With {
                        .Codigo = itemPessoa.CodigoTipoPessoa,
                        .Descricao = itemPessoa.DescricaoTipoPessoa
                    },
                    .PessoaPrincipal = itemPessoa.Principal,
                    .Cliente = itemPessoa.IsCliente
                })
            Next
        End With

        Dim retornoDoServico = Servico.GerarProcessoEmLote(dtoMapped, certidoes, pControleProgresso)
        Dim lstRetorno As New List(Of DTORetornoGeracaoProcessoEmLote)
        For Each item In retornoDoServico
            ' Per-process failures arrive as HasException and Excecao on each item and are passed
            ' through unchanged. Nothing in this loop throws for them.
            Dim retorno As New DTORetornoGeracaoProcessoEmLote() With {
                .CodigoProcesso = item.CodigoProcesso,
                .HasException = item.HasException,
                .Excecao = item.Excecao
            }
            ' retorno.Certidoes is added to without being created here, so
            ' DTORetornoGeracaoProcessoEmLote must create that list itself. Only the year and
            ' number of each certificate are returned.
            For Each certidao In item.Certidoes
                retorno.Certidoes.Add(New DTOCertidaoDividaAtiva() With {
                    .Ano = certidao.Ano,
                    .Numero = certidao.Numero
                })
            Next
            lstRetorno.Add(retorno)
        Next

        Return lstRetorno
    End Function

#Region "Pessoas"

    ''' <summary>
    ''' Obtém uma pessoa pelo código.
    ''' </summary>
    ''' <param name="pCodigoPessoa">Identificador.</param>
    ''' <returns>Retorna um DTO com os dados da pessoa.</returns>
    Public Function ObterDadosPessoaPeloCodigo(pCodigoPessoa As Integer) As DTOPessoaProcesso Implements IProcessoControlador.ObterDadosPessoaPeloCodigo
        Dim pessoaDominio = PessoaServico.ObterPeloCodigo(pCodigoPessoa)
        ' Nothing when no person has this code.
        If pessoaDominio Is Nothing Then
            Return Nothing
        Else
            Return New DTOPessoaProcesso With {
                .Codigo = pessoaDominio.Codigo,
                .CpfCnpj = pessoaDominio.CPFCNPJ,
                .DataNascimento = pessoaDominio.DataNascimento,
                .Nome = pessoaDominio.NomeAbreviado
            }
        End If
    End Function

    ''' <summary>
    ''' Obtém uma pessoa pelo CPF/CNPJ.
    ''' </summary>
    ''' <param name="pCPFCNPJ">CPF/CNPJ.</param>
    ''' <returns>Retorna um DTO com os dados da pessoa.</returns>
    Public Function ObterDadosPessoaPeloCPFCNPJ(pCPFCNPJ As String) As DTOPessoaProcesso Implements IProcessoControlador.ObterDadosPessoaPeloCPFCNPJ
        Dim pessoaDominio = PessoaServico.ObterPeloCPFCNPJ(pCPFCNPJ, "")
        ' Nothing when no person has this CPF/CNPJ.
        If pessoaDominio Is Nothing Then Return Nothing
        ' Nome is the abbreviated name, as in ObterDadosPessoaPeloCodigo.
        Return New DTOPessoaProcesso With {
            .Codigo = pessoaDominio.Codigo,
            .CpfCnpj = pessoaDominio.CPFCNPJ,
            .DataNascimento = pessoaDominio.DataNascimento,
            .Nome = pessoaDominio.NomeAbreviado
            }
    End Function

    ''' <summary>
    ''' Verifica se usuário é um Advogado.
    ''' </summary>
    ''' <param name="pCodigoPessoa">Código da pessoa.</param>
    ''' <returns>Retorn 'True'caso usuário seja um Advogado, caso contrário retornar 'False'.</returns>
    Public Function VerificaSePessoaEAdvogado(pCodigoPessoa As Integer) As Boolean Implements IProcessoControlador.VerificaSePessoaEAdvogado
        Return Me.PessoaServico.VerificaSePessoaEAdvogado(pCodigoPessoa)
    End Function

#End Region

    ''' <summary>
    ''' Verifica se um processo é execução fiscal, com base nos parâmetros do sistema.
    ''' </summary>
    ''' <param name="pTipoAcao">Identificador do tipo ação.</param>
    ''' <param name="pArea">Identificador da área.</param>
    ''' <param name="pAssunto">Identificador do assunto.</param>
    ''' <returns>Retorna 'True'caso seja execução fiscal, caso contrário retornar 'False'.</returns>
    Public Function VerificaSeProcessoEExecucaoFiscal(pTipoAcao As Integer, pArea As Integer, pAssunto As Integer) As Boolean Implements IProcessoControlador.VerificaSeProcessoEExecucaoFiscal
        Return Servico.VerificaSeProcessoEExecucaoFiscal(pTipoAcao, pArea, pAssunto)
    End Function

    ''' <summary>
    ''' Obtém os parâmetros de execução fiscal.
    ''' </summary>
    ''' <returns>Retorna um DTO com os dados.</returns>
    Public Function ObterParametrosExecucaoFiscal() As DTOParametrosExecucaoFiscal Implements IProcessoControlador.ObterParametrosExecucaoFiscal
        Dim parametros = ParametrosSistemaLegadoServico.ObterParametrosExecucaoFiscal()
        Return New DTOParametrosExecucaoFiscal() With {
            .Area = parametros.Area,
            .Assunto = parametros.Assunto,
            .TipoAcao = parametros.TipoAcao
        }
    End Function

    ''' <summary>
    ''' Exclui processo do sistema.
    ''' </summary>
    ''' <param name="pDTOProcesso">Dados do processo a ser excluído.</param>
    Public Sub Excluir(pDTOProcesso As DTOProcesso) Implements IProcessoControlador.Excluir
        ' Only Codigo is used from the DTO. The process is reloaded before deletion, so other
        ' unsaved edits in the DTO are ignored.
        Dim processoDominio As IXRORA.Dominio.Processo = Servico.CarregarProcesso(pDTOProcesso.Codigo)
        Servico.Excluir(processoDominio)
    End Sub

    ''' <summary>
    ''' Exclui processo do AR.
    ''' </summary>
    ''' <param name="pDTOProcesso">Dados do processo a ser removido.</param>
    Public Sub ExcluirDoAR(pDTOProcesso As DTOProcesso) Implements IProcessoControlador.ExcluirDoAR
        ' Only Codigo is used; the process is reloaded from storage before removal from the AR.
        Dim processoDominio As IXRORA.Dominio.Processo = Servico.CarregarProcesso(pDTOProcesso.Codigo)
        Servico.ExcluirDoAR(processoDominio)
    End Sub

    ''' <summary>
    ''' Verifica se existe algum compromisso vinculado ao processo.
    ''' </summary>
    ''' <param name="pDTOProcesso">Dados do processo.</param>
    ''' <returns>Retorna 'True' caso exista compromisso vinculado ao processo, caso contrário retornar 'False'.</returns>
    Public Function VerificarSeExistemCompromissosVinculadosAoProcesso(pDTOProcesso As DTOProcesso) As Boolean Implements IProcessoControlador.VerificarSeExistemCompromissosVinculadosAoProcesso
        ' True when at least one agenda entry is linked to the process code.
        Return Servico.ObterAgendaPeloCodigoDoProcesso(pDTOProcesso.Codigo).Count() > 0
    End Function

    ''' <summary>
    ''' Atualiza todos os dados do petionamento no AR.
    ''' (Atualmente utilizado para quando mudar a área do processo).
    ''' </summary>
    ''' <param name="pDTOProcesso">Dados do processo.</param>
    Public Sub AtualizarDadosPeticionamentoNoAR(pDTOProcesso As DTOProcesso) Implements IProcessoControlador.AtualizarDadosPeticionamentoNoAR
        ' Only Codigo is used; the stored process, not the DTO contents, is sent to the AR update.
        Dim processoDominio As IXRORA.Dominio.Processo = Servico.CarregarProcesso(pDTOProcesso.Codigo)
        Servico.AtualizarDadosPeticionamentoNoAR(processoDominio)
    End Sub

    ''' <summary>
    ''' Obtém o autor padrão.
    ''' </summary>
    ''' <returns>Retorna um DTO com os dados da pessoa.</returns>
    Public Function ObterAutorPadrao() As DTOPessoaProcesso Implements IProcessoControlador.ObterAutorPadrao
        Dim pessoaDominio As IXRORA.Dominio.Pessoa = ParametrosSistemaLegadoServico.ObterAutorPadrao()
        ' The person type is looked up by the literal description "Autor", so that description
        ' must exist. IsCliente and Principal are always True for the standard plaintiff.
        Dim tipoPessoaDominio As IXRORA.Dominio.TipoPessoa = TipoPessoaServico.ObterPelaDescricao("Autor")

        ' Nome is the full name here, while the two person lookups above return the abbreviated
        ' name.
        Return New DTOPessoaProcesso() With {
            .Codigo = pessoaDominio.Codigo,
            .Nome = pessoaDominio.NomeCompleto,
            .CpfCnpj = pessoaDominio.CPFCNPJ,
            .CodigoTipoPessoa = tipoPessoaDominio.Codigo,
            .DescricaoTipoPessoa = tipoPessoaDominio.Descricao,
            .IsCliente = True,
            .DataNascimento = pessoaDominio.DataNascimento,
            .Email = pessoaDominio.Email,
            .Principal = True
        }
    End Function

    ''' <summary>
    ''' Verifica se o processo foi criado no novo modelo.
    ''' </summary>
    ''' <param name="pCodigoProcesso">Código do processo.</param>
    ''' <returns>Retorna 'True' caso processo foi criado no novo conceito, caso contrário retornar 'False'.</returns>
    Public Function VerificaSeProcessoUsaNovoConceito(pCodigoProcesso As Integer) As Boolean Implements IProcessoControlador.VerificaSeProcessoUsaNovoConceito
        Dim processoCarregado As DTOProcesso = Me.ObterPeloCodigo(pCodigoProcesso)
        ' A missing process gets Date.MinValue, which is never later than the conversion date, so
        ' the result is False.
        Dim dataInclusao As Date = If(processoCarregado Is Nothing, Date.MinValue, processoCarregado.DataInclusao)
        Dim dataConversao As Object = Me.ParametroSistemaServico.Carregar(ParametroSistemaGrupo.TarefaAgendada).GetValorParametro("DataConversao")
        ' The comparison is strict, so a process included exactly at DataConversao counts as the
        ' old model. dataConversao is typed Object, so this comparison is late-bound and relies on
        ' the stored parameter converting to a date.
        Return dataInclusao > dataConversao
    End Function

    ''' <summary>
    ''' Obtém a situação da certidão da dívida ativa no PC.
    ''' </summary>
    ''' <param name="pAnoCertidao">Ano da certidão.</param>
    ''' <param name="pNumeroCertidao">Número da certidão.</param>
    ''' <returns>Retorna a situação da certidão.</returns>
    Public Function ObterSituacaoCertidao(pAnoCertidao As Short, pNumeroCertidao As Integer) As SituacaoCertidaoDividaAtiva Implements IProcessoControlador.ObterSituacaoCertidao
        Dim situacaoCertidao As Dominio.CertidaoDividaAtivaSituacao = CertidaoDividaAtivaServico.ObterSituacao(pAnoCertidao, pNumeroCertidao)
        ' The domain situation is mapped to this layer's enum by its numeric value, so both enums
        ' must keep the same underlying values.
        Return TORRAVO.Utils.EnumHelper.GetByValue(Of SituacaoCertidaoDividaAtiva)(situacaoCertidao)
    End Function

    ''' <summary>
    ''' Consultar Petições no AR.
    ''' </summary>
    ''' <param name="pFiltroPeticao">Filtros para a consulta de petições.</param>
    ''' <returns>Retorna uma lista de petições que atendem o filtro informado.</returns>
    Public Function ConsultarPeticoesAR(pFiltroPeticao As DTOFiltroImportacaoProcesso) As IList(Of DTOProcesso) Implements IProcessoControlador.ConsultarPeticoesAR
        ' Only the year, distribution-date, distribution-number and process-number ranges are
        ' copied into the service filter.
        Dim filtro As New IXRORA.Negocio.DTOFiltroImportacaoProcesso With {
            .AnoProcessoInicial = pFiltroPeticao.AnoProcessoInicial,
            .AnoProcessoFinal = pFiltroPeticao.AnoProcessoFinal,
            .DataDistribuicaoInicial = pFiltroPeticao.DataDistribuicaoInicial,
            .DataDistribuicaoFinal = pFiltroPeticao.DataDistribuicaoFinal,
            .NumeroDistribuicaoInicial = pFiltroPeticao.NumeroDistribuicaoInicial,
            .NumeroDistribuicaoFinal = pFiltroPeticao.NumeroDistribuicaoFinal,
            .NumeroProcessoInicial = pFiltroPeticao.NumeroProcessoInicial,
            .NumeroProcessoFinal = pFiltroPeticao.NumeroProcessoFinal
        }

        Dim petiscoes = Servico.ConsultarPeticoesAR(filtro)
        Dim resultado As New List(Of DTOProcesso)
        For Each peticao In petiscoes
            ' DataInclusao only carries the exercise year: year Y becomes 1 January of Y.
            ' AnoExercicio.Value throws InvalidOperationException when a petition has no exercise
            ' year, which aborts the whole list.
            resultado.Add(New DTOProcesso() With {
                .ID = peticao.ID,
                .Codigo = peticao.Codigo,
                .DataDistribuicao = peticao.DataDistribuicao,
                .NrDistribuicao = peticao.NumeroDistribuicao,
                .DataInclusao = New Date(peticao.AnoExercicio.Value, 1, 1)
            })
        Next
        Return resultado
    End Function

    ''' <summary>
    ''' Importaçãoe de Petições no AR.
    ''' </summary>
    ''' <param name="ids">IDs das Petições para ser detectada no AR.</param>
    ''' <returns>Retorna uma lista de DTORetornoImportacaoPeticao.</returns>
    Public Function ImportarPeticoesAR(ids As IEnumerable(Of Integer), cdArea As Integer, cdTipoAcao As Integer, cdAssunto As Integer, cdOrgao As Integer, controleProgresso As TORRAVO.Utils.ControleProgresso) As IList(Of DTORetornoImportacaoPeticao) Implements IProcessoControlador.ImportarPeticoesAR
        Dim retorno As IList(Of IXRORA.Negocio.DTOResultadoImportacaoPeticao) = Servico.ImportarPeticoesAR(ids, cdArea, cdTipoAcao, cdAssunto, cdOrgao, controleProgresso)
        Dim resultado As New List(Of DTORetornoImportacaoPeticao)
        ' Per-petition failures travel as HasException and Excecao on each item, copied unchanged
        ' from the service result.
        For Each peticao In retorno
            resultado.Add(New DTORetornoImportacaoPeticao With {
                .Ano = peticao.Ano,
                .Numero = peticao.Numero,
                .NumeroDistribuicao = peticao.NumeroDistribuicao,
                .DataDistribuicao = peticao.DataDistribuicao,
                .Excecao = peticao.Excecao,
                .HasException = peticao.HasException
            })
        Next
        Return resultado
    End Function

    ''' <summary>
    ''' Excluí as pessoas vinculadas ao processo.
    ''' </summary>
    ''' <param name="pCodigoProcesso">Código do processo.</param>
    Public Sub ExcluirPessoasDoProcesso(pCodigoProcesso As Integer) Implements IProcessoControlador.ExcluirPessoasDoProcesso
        Servico.ExcluirPessoasDoProcesso(pCodigoProcesso)
    End Sub

    Public Sub ExcluirVinculoProcessoPessoaTipoReuComCPFZerado(pCodigoProcesso As Integer) Implements IProcessoControlador.ExcluirVinculoProcessoPessoaTipoReuComCPFZerado
        Servico.ExcluirVinculoProcessoPessoaTipoReuComCPFZerado(pCodigoProcesso)
    End Sub

    ''' <summary>
    ''' Adiciona a pessoa selecionada com Tipo Réu no processo.
    ''' </summary>
    ''' <param name="codigoProcesso">Código do processo.</param>
    ''' <param name="codigoPessoa">Código da pessoa.</param>
    Public Sub AdicionaReusNoProcesso(codigoProcesso As Integer, codigoPessoa As Integer) Implements IProcessoControlador.AdicionaReusNoProcesso
        Servico.AdicionaReusNoProcesso(codigoProcesso, codigoPessoa)
    End Sub

    ''' <summary>
    ''' Obtém la lista de processos ativos que o procurador é advogado responsável.
    ''' </summary>
    ''' <param name="codigoPessoa">Código da pessoa.</param>
    ''' <returns>Retorna uma lista de processos.</returns>
    Public Function ObterListaProcessosAtivosDoProcurador(codigoPessoa As Integer) As IEnumerable(Of DTOProcesso) Implements IProcessoControlador.ObterListaProcessosAtivosDoProcurador
        ' The Select is deferred. Processes are loaded, one ObterPeloCodigo call each, only when
        ' the result is enumerated, and again on every enumeration. Errors surface at enumeration
        ' time, and items are Nothing for processes that are not found.
        Return Servico.ObterListaProcessosAtivosDoProcurador(codigoPessoa).Select(Function(proc) ObterPeloCodigo(proc.Codigo))
    End Function

    ''' <summary>
    ''' Obtém la lista de processos ativos.
    ''' </summary>
    ''' <returns>Retorna uma lista de processos.</returns>
    Public Function ObterListaProcessosAtivos() As IEnumerable(Of DTOProcesso) Implements IProcessoControlador.ObterListaProcessosAtivos
        ' This Select is also deferred.
        Return Servico.ObterListaProcessosAtivosCompleto.Select(Function(proc) RetornaDTOProcesso(proc))
    End Function

    ''' <summary>
    ''' Calcula a sucumbência com base no tipo de ação e a área.
    ''' </summary>
    ''' <param name="pValorCausa">Valor da causa.</param>
    ''' <param name="pCodigoArea">Código da área.</param>
    ''' <param name="pCodigoTipoAcao">Código do tipo de ação.</param>
    ''' <returns>Retorna o valor calculado.</returns>
    Public Function SucumbenciaPorTipoAcaoEArea(pValorCausa As Decimal, pCodigoArea As Integer, pCodigoTipoAcao As Integer) As Decimal Implements IProcessoControlador.SucumbenciaPorTipoAcaoEArea
        Return Servico.SucumbenciaPorTipoAcaoEArea(pValorCausa, pCodigoArea, pCodigoTipoAcao)
    End Function
#End Region

#Region "Métodos Privados"
    ''' <summary>
    ''' Retorna com um novo DTO Preenchido com as informações do Domínio Processo.
    ''' </summary>
    ''' <param name="locProcesso">Instância do Domínio Processo.</param>
    ''' <returns>Instância de DTOProcesso.</returns>
    Private Shared Function RetornaDTOProcesso(locProcesso As IXRORA.Dominio.Processo) As DTOProcesso
        Try
            ' Optional values map through If(x, 0) and the Informado flags. A blank
            ' NumeroPasta becomes 0 and a missing TipoPrefixoPasta becomes String.Empty.
            Dim lDTOProcessoRetorno As DTOProcesso = New DTOProcesso() With
            {
                .Area = locProcesso.Area,
                .Assunto = If(locProcesso.AssuntoInformado, locProcesso.Assunto.Codigo, Nothing),
                .Codigo = locProcesso.Codigo,
                .CodigoProcessoOrigem = If(locProcesso.ProcessoOrigemInformado, locProcesso.ProcessoOrigem.Codigo, Nothing),
                .CodigoProcessoSP = If(locProcesso.CodigoProcessoSP, 0),
                .DataDistribuicao = locProcesso.DataDistribuicao,
                .DataInclusao = locProcesso.DataInclusao,
                .Natureza = locProcesso.Natureza,
                .NivelSigilo = If(locProcesso.NivelSigiloInformado, locProcesso.NivelSigilo.Identificador, Nothing),
                .NrDistribuicao = locProcesso.NumeroDistribuicao,
                .NrFolhas = If(locProcesso.NumeroFolhas, 0),
                .NrPasta = If(String.IsNullOrWhiteSpace(locProcesso.NumeroPasta), 0, locProcesso.NumeroPasta),
                .NrSequenciaPasta = If(locProcesso.NumeroSequenciaPasta, 0),
                .NrVolumes = If(locProcesso.NumeroVolumes, 0),
                .Observacao = locProcesso.Observacoes,
                .Orgao = locProcesso.Orgao,
                .PrefixoPasta = If(locProcesso.TipoPrefixoPasta, String.Empty),
                .Prioridade = locProcesso.Prioridade,
                .ProbabilidadePerda = locProcesso.ProbabilidadePerda,
                .Situacao = locProcesso.Situacao,
                .TipoAcao = locProcesso.TipoAcao,
                .ValorCausa = locProcesso.ValorCausa,
                .ValorPedidoCausa = If(locProcesso.ValorPedidoCausa, 0),
                .ValorEstimado = If(locProcesso.ValorEstimado, 0),
                .ValorSucumbenciaCalculado = locProcesso.ValorSucumbenciaCalculado,
                .ValorSucumbenciaRecebido = locProcesso.ValorSucumbenciaRecebido,
                .Vara = If(locProcesso.VaraInformada, locProcesso.Vara.Codigo, Nothing),
                .TipoProcedimento = locProcesso.TipoProcedimento,
                .CodigoEnvio = If(locProcesso.EnvioInformado, locProcesso.Envio.Codigo, Nothing),
                .Certidoes = New List(Of DTOCertidaoDividaAtiva)(),
                .Pessoas = New List(Of DTOPessoaProcesso)(),
                .ID = locProcesso.ID
            }

            ' Being Shared, this method cannot reach the injected CertidaoDividaAtivaServico, so a
            ' new default service is created on every call.
            Dim CDAServico As IXRORA.Negocio.CertidaoDividaAtivaServico = New IXRORA.Negocio.CertidaoDividaAtivaServico()
            Dim certidao As IXRORA.Dominio.CertidaoDividaAtiva
            For Each certidaoProcesso In locProcesso.Certidoes
                ' Each linked certificate is reloaded by ID to obtain its XML, which means one
                ' load per certificate. That XML is then assigned onto the certificate inside
                ' locProcesso, so the domain object passed in is changed.
                certidao = CDAServico.ObterPeloId(certidaoProcesso.ID)
                certidaoProcesso.XML = certidao.XML
                ' The CPF/CNPJ and the name come from the first passive party of the last data
                ' entry, and the amounts from the last entry.
                ' ObterCertidoesVinculadasAoProcesso takes the last party of the last entry
                ' instead. With no data entries, these fields are Nothing.
                lDTOProcessoRetorno.Certidoes.Add(New DTOCertidaoDividaAtiva() With {
                    .ID = certidaoProcesso.ID,
                    .Ano = certidaoProcesso.Ano,
                    .Numero = certidaoProcesso.Numero,
                    .CPFCNPJ = certidaoProcesso.XML.Dados.LastOrDefault?.PartePassiva.FirstOrDefault?.CpfCnpj.CpfCnpj,
                    .Valor = certidaoProcesso.ValorTotal,
                    .ValorPrincipal = certidaoProcesso.XML.Dados.LastOrDefault?.Lancamentos.Sum(Function(x) Convert.ToDouble(x.Valores.Principal.Valor)),
                    .ValorJuros = certidaoProcesso.XML.Dados.LastOrDefault?.Lancamentos.Sum(Function(x) Convert.ToDouble(x.Valores.Juros.Valor)),
                    .ValorCorrecao = certidaoProcesso.XML.Dados.LastOrDefault?.Lancamentos.Sum(Function(x) Convert.ToDouble(x.Valores.Correcao.Valor)),
                    .ValorMulta = certidaoProcesso.XML.Dados.LastOrDefault?.Lancamentos.Sum(Function(x) Convert.ToDouble(x.Valores.Multa.Valor)),
                    .Nome = certidaoProcesso.XML.Dados.LastOrDefault?.PartePassiva.FirstOrDefault?.NomeRazaoSocial,
                    .DataGeracao = certidaoProcesso.XML.DataGeracao,
                    .NumeroVersao = certidaoProcesso.XML.Dados.LastOrDefault?.Numero,
                    .XML = certidaoProcesso.XML,
                    .PDF = certidaoProcesso.ArquivoPDF
                })
            Next

            ' Parties are mapped with the full name, and DataNascimento is turned into text with
            ' ToString.
            For Each item In locProcesso.PessoasProcesso
                lDTOProcessoRetorno.Pessoas.Add(New DTOPessoaProcesso() With
                {
                    .Codigo = item.Pessoa.Codigo,
                    .CodigoTipoPessoa = item.TipoPessoa.Codigo,
                    .CpfCnpj = item.Pessoa.CPFCNPJ,
                    .DataNascimento = item.Pessoa.DataNascimento.ToString,
                    .DescricaoTipoPessoa = item.TipoPessoa.Descricao,
                    .IsCliente = item.Cliente,
                    .Nome = item.Pessoa.NomeCompleto,
                    .Principal = item.PessoaPrincipal
                }
                )
            Next
            Return lDTOProcessoRetorno
        Catch ex_formatException As FormatException
            ' The new message carries the text of the inner exception, or of this exception when
            ' there is none. The original exception object is not attached.
            Throw New FormatException("Ocorreu um erro ao converter valores da Certidão de Dívida Ativa." + Environment.NewLine + If(ex_formatException.InnerException, ex_formatException).ToString())
        Catch ex_overflowException As OverflowException
            ' An OverflowException, such as a value too large for its target type, is rethrown as
            ' a FormatException. Callers only need to catch FormatException for bad certificate
            ' values.
            Throw New FormatException("Os valores informados na Certidão de Dívida Ativa são inválidos." + Environment.NewLine + If(ex_overflowException.InnerException, ex_overflowException).ToString())
        Catch
            ' Every exception other than a format or overflow error goes to the caller as it is,
            ' so a failed mapping is not taken for a process that does not exist.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Preencher instância de dominio processo baseado em uma instância de DTOProcesso.
    ''' </summary>
    ''' <param name="pDTOProcesso">Instância do dtoProcesso para utilizar para preencher a instância de dominio processo.</param>
    Private Function PreencherProcesso(pDTOProcesso As DTOProcesso) As IXRORA.Dominio.Processo
        Try
            Dim processoDominio = New IXRORA.Dominio.Processo()
            With processoDominio
                ' CShort requires Assunto, TipoAcao, Area, NivelSigilo and NrVolumes to fit in
                ' Short (-32768 to 32767). A larger value raises OverflowException, which is
                ' wrapped below. Action type and area reach the domain only nested under Assunto.
                .Assunto = New IXRORA.Dominio.Assunto() With {
                    .Codigo = CShort(pDTOProcesso.Assunto),
                    .TipoAcao = New IXRORA.Dominio.TipoAcao() With {
                        .Codigo = CShort(pDTOProcesso.TipoAcao),
                        .Area = New IXRORA.Dominio.Area With {
                            .Codigo = CShort(pDTOProcesso.Area)
                        }
                    }
                }
                .Codigo = pDTOProcesso.Codigo
                .CodigoProcessoSP = pDTOProcesso.CodigoProcessoSP
                .DataInclusao = pDTOProcesso.DataInclusao
                .DataDistribuicao = pDTOProcesso.DataDistribuicao
                .Natureza = pDTOProcesso.Natureza
                .NivelSigilo = New IXRORA.Dominio.NivelSigilo() With {
                    .Identificador = CShort(pDTOProcesso.NivelSigilo)
                }
                .NumeroDistribuicao = pDTOProcesso.NrDistribuicao
                .NumeroFolhas = pDTOProcesso.NrFolhas
                .NumeroPasta = pDTOProcesso.NrPasta
                .NumeroSequenciaPasta = pDTOProcesso.NrSequenciaPasta
                .NumeroVolumes = CShort(pDTOProcesso.NrVolumes)
                .Observacoes = pDTOProcesso.Observacao
                .Prioridade = pDTOProcesso.Prioridade
                .ProbabilidadePerda = pDTOProcesso.ProbabilidadePerda
                ' ProcessoOrigem is always created, holding only the code from the DTO, even when
                ' the DTO has no origin process.
                .ProcessoOrigem = New IXRORA.Dominio.Processo() With {
                    .Codigo = pDTOProcesso.CodigoProcessoOrigem
                }
                .Situacao = pDTOProcesso.Situacao
                .UF = pDTOProcesso.UF
                .ValorCausa = pDTOProcesso.ValorCausa
                .ValorEstimado = Convert.ToDouble(pDTOProcesso.ValorEstimado)
                .ValorPedidoCausa = Convert.ToDouble(pDTOProcesso.ValorPedidoCausa)
                .ValorSucumbenciaCalculado = pDTOProcesso.ValorSucumbenciaCalculado
                .ValorSucumbenciaRecebido = pDTOProcesso.ValorSucumbenciaRecebido
                .Vara = New IXRORA.Dominio.Vara With {
                    .Codigo = pDTOProcesso.Vara,
                    .Orgao = New IXRORA.Dominio.Orgao With {
                        .Codigo = pDTOProcesso.Orgao
                    }
                }
                .Certidoes = New List(Of IXRORA.Dominio.CertidaoDividaAtiva)()
                .PessoasProcesso = New List(Of IXRORA.Dominio.PessoaProcesso)()

                ' Only Ano, Numero and XML are copied; the certificate ID is not.
                For Each certidao In pDTOProcesso.Certidoes
                    .Certidoes.Add(New IXRORA.Dominio.CertidaoDividaAtiva() With {
                        .Ano = certidao.Ano,
                        .Numero = certidao.Numero,
                        .XML = certidao.XML
                    })
                Next

                ' Each party points back to processoDominio. Only the person's code and full name
                ' are set, so CPF/CNPJ and birth date are not carried.
                For Each itemPessoaProcesso In pDTOProcesso.Pessoas
                    .PessoasProcesso.Add(New IXRORA.Dominio.PessoaProcesso() With {
                        .Pessoa = New IXRORA.Dominio.Pessoa() With {.Codigo = itemPessoaProcesso.Codigo, .NomeCompleto = itemPessoaProcesso.Nome},
                        .Cliente = itemPessoaProcesso.IsCliente,
                        .Processo = processoDominio,
                        .PessoaPrincipal = itemPessoaProcesso.Principal,
                        .TipoPessoa = New IXRORA.Dominio.TipoPessoa() With {.Codigo = itemPessoaProcesso.CodigoTipoPessoa}
                    })
                Next
            End With
            Return processoDominio
        Catch ex As Exception
            ' Any error, overflow included, becomes a plain Exception whose message names the DTO
            ' code. The original exception type and inner exception are not kept.
            Throw New Exception(String.Format("Ocorreu um problema ao Preencher DTOProcesso: {0} - {1}", pDTOProcesso.Codigo, ex.Message))
        End Try
    End Function

#End Region

    Public Sub ConverterProcesso(ByVal controleProgresso As ControleProgresso) Implements IProcessoControlador.ConverterProcesso
        Servico.ConverterProcesso(controleProgresso)
    End Sub
End Class
