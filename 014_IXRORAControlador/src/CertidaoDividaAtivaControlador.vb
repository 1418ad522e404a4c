' Adapts debt-certificate (CDA) operations between callers and the business service by copying the
' fields of DTOs into domain entities on the way in, and copying results back into DTOs on the way
' out. Most work is delegated through the Servico property, which creates its default service on
' first use. A second service is used only to resolve the defendant person type. The status-update
' methods split a space-separated list of process numbers, resolve each one to the IDs of its
' linked CDAs, and then run integration or version updates on those IDs.
Imports IXRORA.Negocio
Imports IXRORA.Dominio
Imports TORRAVO.Utils
Imports System.Configuration

Public Class CertidaoDividaAtivaControlador
    Implements ICertidaoDividaAtivaControlador

    ''' <summary>
    ''' Backing field for Servico. It stays Nothing until a constructor, the setter or the first
    ''' read fills it.
    ''' </summary>
    Private _certidaoDividaAtivaServico As ICertidaoDividaAtivaServico
    ''' <summary>
    ''' Backing field for TipoPessoaServico. It is filled lazily in the same way and is read only by
    ''' ObterPessoas.
    ''' </summary>
    Private _tipoPessoaServico As ITipoPessoaServico

    ''' <summary>
    ''' The getter creates a default CertidaoDividaAtivaServico when the field is Nothing. Assigning
    ''' Nothing here is therefore not final, because the next read builds a fresh default service.
    ''' </summary>
    Public Property Servico() As ICertidaoDividaAtivaServico
        Get
            If _certidaoDividaAtivaServico Is Nothing Then
                _certidaoDividaAtivaServico = New CertidaoDividaAtivaServico
            End If
            Return _certidaoDividaAtivaServico
        End Get
        Set(ByVal value As ICertidaoDividaAtivaServico)
            _certidaoDividaAtivaServico = value
        End Set
    End Property

    ''' <summary>
    ''' Private lazy accessor for the person-type service, which is created on first read like
    ''' Servico.
    ''' </summary>
    Private Property TipoPessoaServico() As ITipoPessoaServico
        Get
            If _tipoPessoaServico Is Nothing Then
                _tipoPessoaServico = New TipoPessoaServico
            End If
            Return _tipoPessoaServico
        End Get
        Set(ByVal value As ITipoPessoaServico)
            _tipoPessoaServico = value
        End Set
    End Property

    ''' <summary>
    ''' Passing Nothing for either argument is allowed: that service is then created by its property
    ''' on first access.
    ''' </summary>
    Public Sub New(ByVal pCertidaoDividaAtivaServico As ICertidaoDividaAtivaServico,
                   ByVal pTipoPessoaServico As ITipoPessoaServico)
        Servico = pCertidaoDividaAtivaServico
        TipoPessoaServico = pTipoPessoaServico
    End Sub

    ''' <summary>
    ''' Leaves both services unset, so each one is built by its property getter when it is first
    ''' needed.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Converts every DTO into a domain entity and hands the whole batch to the service in a single
    ''' call. An empty input still results in one call with an empty list.
    ''' </summary>
    Public Sub AdicionarListaCDA(ByVal listaCertidaoDividaAtiva As IEnumerable(Of DTOCertidaoDividaAtiva)) _
        Implements ICertidaoDividaAtivaControlador.AdicionarListaCDA

        Dim lista As New List(Of CertidaoDividaAtiva)

        For Each cda In listaCertidaoDividaAtiva
            Dim toAdd As New CertidaoDividaAtiva
            toAdd.Ano = cda.Ano
            toAdd.Numero = cda.Numero
            ' The DTO's Valor maps to the entity's ValorTotal, and PDF maps to ArquivoPDF; the
            ' field names differ between the two types.
            toAdd.ValorTotal = cda.Valor
            toAdd.ValorUfir = cda.ValorUfir
            toAdd.XML = cda.XML
            toAdd.DataGeracao = cda.DataGeracao
            toAdd.DataAtualizacao = cda.DataAtualizacao
            toAdd.Situacao = cda.Situacao
            toAdd.NumeroVersao = cda.NumeroVersao
            toAdd.TipoCadastro = cda.TipoCadastro
            toAdd.NumeroCadastro = cda.NumeroCadastro
            toAdd.ArquivoPDF = cda.PDF
            lista.Add(toAdd)
        Next
        Servico.AdicionarListaCDA(lista)

    End Sub

    ''' <summary>
    ''' Uses the same field mapping as AdicionarListaCDA, but for a single record, and returns
    ''' whatever integer the service's AdicionarCDA produces.
    ''' </summary>
    Public Function AdicionarCDA(ByVal CDA As DTOCertidaoDividaAtiva) As Integer Implements ICertidaoDividaAtivaControlador.AdicionarCDA

        Dim cdaDividaAtiva As New CertidaoDividaAtiva
        cdaDividaAtiva.Ano = CDA.Ano
        cdaDividaAtiva.Numero = CDA.Numero
        cdaDividaAtiva.ValorTotal = CDA.Valor
        cdaDividaAtiva.ValorUfir = CDA.ValorUfir
        cdaDividaAtiva.XML = CDA.XML
        cdaDividaAtiva.DataGeracao = CDA.DataGeracao
        cdaDividaAtiva.DataAtualizacao = CDA.DataAtualizacao
        cdaDividaAtiva.Situacao = CDA.Situacao
        cdaDividaAtiva.NumeroVersao = CDA.NumeroVersao
        cdaDividaAtiva.TipoCadastro = CDA.TipoCadastro
        cdaDividaAtiva.NumeroCadastro = CDA.NumeroCadastro
        cdaDividaAtiva.ArquivoPDF = CDA.PDF

        Return Servico.AdicionarCDA(cdaDividaAtiva)

    End Function

    ''' <summary>
    ''' Each domain result becomes a DTO; Nome and CPFCNPJ are read from the certificate's XML
    ''' rather than from columns. Every returned DTO always has a value for Integrado, whereas
    ''' ValorUfir and the PDF are not copied back.
    ''' </summary>
    Public Function ConsultarCDA(ByVal filtros As DTOConsultaCDA) As IEnumerable(Of DTOCertidaoDividaAtiva) Implements ICertidaoDividaAtivaControlador.ConsultarCDA

        Dim resultado = Servico.ConsultarCDA(filtros)
        Dim lista As New List(Of DTOCertidaoDividaAtiva)

        For Each cda In resultado

            ' The null-conditional chain takes the first Dados entry and its first PartePassiva.
            ' If XML, Dados or PartePassiva is missing or empty, the whole expression yields
            ' Nothing instead of throwing.
            Dim cdaDto = New DTOCertidaoDividaAtiva With {.ID = cda.ID,
                                                          .Ano = cda.Ano,
                                                          .CPFCNPJ = cda.XML?.Dados?.FirstOrDefault()?.PartePassiva?.FirstOrDefault()?.CpfCnpj.CpfCnpj,
                                                          .Valor = cda.ValorTotal,
                                                          .DataGeracao = cda.DataGeracao,
                                                          .DataAtualizacao = cda.DataAtualizacao,
                                                          .Nome = cda.XML?.Dados?.FirstOrDefault()?.PartePassiva?.FirstOrDefault()?.NomeRazaoSocial,
                                                          .NumeroVersao = cda.NumeroVersao,
                                                          .Numero = cda.Numero,
                                                          .Situacao = cda.Situacao,
                                                          .Integrado = cda.Integrado,
                                                          .XML = cda.XML
                                                         }
            lista.Add(cdaDto)

        Next

        Return lista

    End Function

    ''' <summary>
    ''' Returns the service's dictionary unchanged. This overload hands results back to the caller,
    ''' while the overload below writes to targetFile.
    ''' </summary>
    Public Function Imprimir(ByVal listaIDsCDA As IEnumerable(Of Integer)) As IDictionary(Of Integer, String) Implements ICertidaoDividaAtivaControlador.Imprimir

        Return Servico.Imprimir(listaIDsCDA)

    End Function

    Public Sub Imprimir(ByVal listaIDsCDA As IEnumerable(Of Integer), targetFile As String) Implements ICertidaoDividaAtivaControlador.Imprimir

        Servico.Imprimir(listaIDsCDA, targetFile)

    End Sub

    Public Sub ConverteCertidaoDividaAtiva(ByVal pControleProgresso As TORRAVO.Utils.ControleProgresso) Implements ICertidaoDividaAtivaControlador.ConverteCertidaoDividaAtiva

        Servico.ConverteCertidaoDividaAtiva(pControleProgresso)

    End Sub

    ''' <summary>
    ''' Sends the data straight to the service, without the Integrado flag bracketing that
    ''' AtualizaAR(IEnumerable) performs.
    ''' </summary>
    Public Sub EnviaDadosPeticionamento(ByVal pListaIdsCDA As IEnumerable(Of Integer)) Implements ICertidaoDividaAtivaControlador.EnviaDadosPeticionamento
        Servico.EnviaDadosPeticionamento(pListaIdsCDA)
    End Sub

    ''' <summary>
    ''' Converts the single process code to text and reuses the space-separated overload, so it gets
    ''' the same configuration check and the same True/False result.
    ''' </summary>
    Public Function AtualizaAR(ByVal pCodigoProcesso As Integer) As Boolean Implements ICertidaoDividaAtivaControlador.AtualizaAR

        Return AtualizaAR(pCodigoProcesso.ToString())

    End Function

    ''' <summary>
    ''' Like AtualizaAR(Integer), this goes through the string overload, so a failure shows up as
    ''' False rather than as an exception.
    ''' </summary>
    Public Function AtualizaPC(ByVal pCodigoProcesso As Integer) As Boolean Implements ICertidaoDividaAtivaControlador.AtualizaPC

        Return AtualizaPC(pCodigoProcesso.ToString)

    End Function

    ''' <summary>
    ''' Returns True without doing anything when the ServidorIntegracaoAR app setting is blank or
    ''' absent. Any exception from any process makes it return False, and processes handled before
    ''' the failure keep their updates.
    ''' </summary>
    Public Function AtualizaAR(ByVal pProcessos As String) As Boolean Implements ICertidaoDividaAtivaControlador.AtualizaAR

        Try

            If Not String.IsNullOrWhiteSpace(ConfigurationManager.AppSettings.Get("ServidorIntegracaoAR")) Then

                ' Splitting on single spaces turns runs of spaces into empty entries. For example,
                ' "10  20" yields "10", "" and "20"; the empty entry is skipped below, so two
                ' processes are handled.
                Dim listaProcessos() As String = pProcessos.Split(New Char() {" "c})

                For Each numProc As String In listaProcessos

                    'Só entra se tiver processo
                    If Not String.IsNullOrWhiteSpace(numProc) Then

                        ' The dictionary keys returned by the service are used as CDA IDs; its
                        ' values are ignored here.
                        Dim listaIds As IEnumerable(Of Integer) = Servico.ConsultarCDAsVinculadasAoProcesso(numProc).Keys

                        AtualizaAR(listaIds)

                    End If

                Next

            End If

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Unlike AtualizaAR, this overload checks no configuration setting and always processes its
    ''' input. Each non-blank process number is resolved to its CDA IDs, and those IDs get a version
    ''' update. Any exception makes it return False.
    ''' </summary>
    Public Function AtualizaPC(ByVal pProcessos As String) As Boolean Implements ICertidaoDividaAtivaControlador.AtualizaPC

        Try

            Dim listaProcessos() As String = pProcessos.Split(New Char() {" "c})

            For Each numProc As String In listaProcessos

                'Só entra se tiver processo
                If Not String.IsNullOrWhiteSpace(numProc) Then

                    Dim listaIds As IEnumerable(Of Integer) = Servico.ConsultarCDAsVinculadasAoProcesso(numProc).Keys

                    AtualizaPC(listaIds)

                End If

            Next

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Sets Integrado to False, sends the petition data, and then sets Integrado to True, in that
    ''' order. If the send fails, the True step is never reached, so those CDAs stay marked False
    ''' and the exception reaches the caller.
    ''' </summary>
    Public Sub AtualizaAR(ByVal pListaIdsCDA As IEnumerable(Of Integer)) Implements ICertidaoDividaAtivaControlador.AtualizaAR

        Try
            ' Count enumerates the sequence. An empty list skips all three service calls, so no
            ' flag is changed.
            If pListaIdsCDA.Count > 0 Then

                Servico.AtualizaCDAIntegrada(pListaIdsCDA, False) 'inicia a integração

                Servico.EnviaDadosPeticionamento(pListaIdsCDA)
                Servico.AtualizaCDAIntegrada(pListaIdsCDA, True) 'termina a integração

            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Passes the IDs to AtualizaCDANumeroVersaoSAJ only when there is at least one, and lets any
    ''' exception reach the caller.
    ''' </summary>
    Public Sub AtualizaPC(ByVal pListaIdsCDA As IEnumerable(Of Integer)) Implements ICertidaoDividaAtivaControlador.AtualizaPC

        Try

            If pListaIdsCDA.Count > 0 Then

                Servico.AtualizaCDANumeroVersaoSAJ(pListaIdsCDA)

            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Sets the situation code of the CDAs through the service, keyed by process code. It does no
    ''' lookup of its own.
    ''' </summary>
    Public Sub AtualizaPC(pProcesso As Integer, pSituacao As Short) Implements ICertidaoDividaAtivaControlador.AtualizaPC

        Try
            Servico.AtualizaSituacaoCDA(pProcesso, pSituacao)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Because this member is Private, it can only be reached through an
    ''' ICertidaoDividaAtivaControlador reference. It returns the service's success flag.
    ''' </summary>
    Private Function AtualizaCDAIntegrada(pListaIdsCDA As IEnumerable(Of Integer), pStatus As Boolean) As Boolean Implements ICertidaoDividaAtivaControlador.AtualizaCDAIntegrada
        Return Servico.AtualizaCDAIntegrada(pListaIdsCDA, pStatus)
    End Function

    ''' <summary>
    ''' Returns a new, unfilled DTO rather than Nothing when no CDA has that year and number, so
    ''' callers cannot test for Nothing to detect a missing record.
    ''' </summary>
    Public Function ObterPeloAnoENumero(ByVal pAno As Short, ByVal pNumero As Integer) As DTOCertidaoDividaAtiva Implements ICertidaoDividaAtivaControlador.ObterPeloAnoENumero

        Dim dto As New DTOCertidaoDividaAtiva
        Dim cda = Servico.ObterPeloAnoENumero(pAno, pNumero)

        If (cda IsNot Nothing) Then
            dto = PreencheDTOCDA(dto, cda)
        End If

        Return dto

    End Function

    ''' <summary>
    ''' Thin pass-through. Its keys are the CDA IDs that the string overloads of AtualizaAR and
    ''' AtualizaPC work on.
    ''' </summary>
    Public Function ConsultarCDAsVinculadasAoProcesso(codigoProcesso As Long) As IDictionary(Of Integer, String) Implements ICertidaoDividaAtivaControlador.ConsultarCDAsVinculadasAoProcesso

        Return Servico.ConsultarCDAsVinculadasAoProcesso(codigoProcesso)

    End Function

    ''' <summary>
    ''' The process code is typed as Object and is forwarded untouched; any conversion happens
    ''' inside the service.
    ''' </summary>
    Public Function ConsultarValorCDAsVinculadasAoProcesso(codigoProcesso As Object) As IDictionary(Of Integer, Decimal) Implements ICertidaoDividaAtivaControlador.ConsultarValorCDAsVinculadasAoProcesso

        Return Servico.ConsultarValorCDAsVinculadasAoProcesso(codigoProcesso)

    End Function

    Public Function ConsultaTabela(pAno As Short, pCPFCNPJ As String) As IXRORA.Negocio.DTOConsulta Implements ICertidaoDividaAtivaControlador.ConsultaTabela
        Return Servico.ConsultaTabela(pAno, pCPFCNPJ)
    End Function

    ''' <summary>
    ''' Uses the same DTO projection as ConsultarCDA, applied to the CDAs the service returns for
    ''' the given IDs.
    ''' </summary>
    Public Function ObterPeloId(pListaIds As IEnumerable(Of Integer)) As IEnumerable(Of DTOCertidaoDividaAtiva) Implements ICertidaoDividaAtivaControlador.ObterPeloId

        Dim resultado = Servico.ObterPeloId(pListaIds)
        Dim lista As New List(Of DTOCertidaoDividaAtiva)

        For Each cda In resultado

            Dim cdaDto = New DTOCertidaoDividaAtiva With {.ID = cda.ID,
                                                          .Ano = cda.Ano,
                                                          .CPFCNPJ = cda.XML?.Dados?.FirstOrDefault()?.PartePassiva?.FirstOrDefault()?.CpfCnpj.CpfCnpj,
                                                          .Valor = cda.ValorTotal,
                                                          .DataGeracao = cda.DataGeracao,
                                                          .DataAtualizacao = cda.DataAtualizacao,
                                                          .Nome = cda.XML?.Dados?.FirstOrDefault()?.PartePassiva?.FirstOrDefault()?.NomeRazaoSocial,
                                                          .NumeroVersao = cda.NumeroVersao,
                                                          .Numero = cda.Numero,
                                                          .Situacao = cda.Situacao,
                                                          .Integrado = cda.Integrado,
                                                          .XML = cda.XML
                                                         }
            lista.Add(cdaDto)

        Next

        Return lista
    End Function


    ''' <summary>
    ''' Maps each integration contract returned by the import into a DTOImportacaoCDA. Excecao is
    ''' carried across so callers can see which certificates failed during the import.
    ''' </summary>
    Public Function ImportarCertidoesDoAR(ByVal pListaIdsCertidoesAR As IEnumerable(Of Integer), ByVal pControleProgresso As TORRAVO.Utils.ControleProgresso) As _
    IEnumerable(Of DTOImportacaoCDA) Implements ICertidaoDividaAtivaControlador.ImportarCertidoesDoAR

        Dim resultado As New List(Of DTOImportacaoCDA)

        Dim lista As IEnumerable(Of DRAVIREL.Integracao.Contracts.CertidaoDividaAtivaContract)
        lista = Servico.ImportarCertidoesDoAR(pListaIdsCertidoesAR, pControleProgresso)

        For Each DTOServico In lista
            resultado.Add(New DTOImportacaoCDA With {
                          .ID = DTOServico.ID,
                          .Ano = DTOServico.Ano,
                          .Numero = DTOServico.Numero,
                          .Nome = DTOServico.Nome,
                          .Valor = DTOServico.Valor,
                          .Excecao = DTOServico.Excecao})
        Next

        Return resultado

    End Function

    ''' <summary>
    ''' Copies the eight range bounds (year, generation date, number and value, each with a minimum
    ''' and a maximum) into the integration filter contract. The results carry only ID, Ano, Numero,
    ''' Nome and Valor, with no Excecao, because nothing has been imported yet.
    ''' </summary>
    Public Function SolicitaCertidoesDoAR(pFIltroImportacaoCDA As DTOFiltroImportacaoCDA) As IEnumerable(Of DTOImportacaoCDA) Implements ICertidaoDividaAtivaControlador.SolicitaCertidoesDoAR

        Dim resultado As New List(Of DTOImportacaoCDA)
        Dim filtros = New DRAVIREL.Integracao.Contracts.FiltrosCertidaoDividaAtivaContract With
                                {.AnoFinal = pFIltroImportacaoCDA.AnoFinal,
                                 .AnoInicial = pFIltroImportacaoCDA.AnoInicial,
                                 .DataGeracaoFinal = pFIltroImportacaoCDA.DataGeracaoFinal,
                                 .DataGeracaoInicial = pFIltroImportacaoCDA.DataGeracaoInicial,
                                 .NumeroFinal = pFIltroImportacaoCDA.NumeroFinal,
                                 .NumeroInicial = pFIltroImportacaoCDA.NumeroInicial,
                                 .ValorMaximo = pFIltroImportacaoCDA.ValorMaximo,
                                 .ValorMinimo = pFIltroImportacaoCDA.ValorMinimo
                                }

        Dim lista = Servico.SolicitaCertidoesDoAR(filtros)

        For Each DTOServico In lista
            resultado.Add(New DTOImportacaoCDA With {
                           .ID = DTOServico.ID,
                           .Ano = DTOServico.Ano,
                           .Numero = DTOServico.Numero,
                           .Nome = DTOServico.Nome,
                           .Valor = DTOServico.Valor}
            )
        Next

        Return resultado

    End Function

    ''' <summary>
    ''' Enumerates the service's update results directly. Unlike the import mapping, it also copies
    ''' Situacao, so callers see each certificate's refreshed situation alongside any exception.
    ''' </summary>
    Public Function AtualizarCDA(ByVal pListaIdsCDA As IEnumerable(Of Integer), pControleProgresso As ControleProgresso) As IEnumerable(Of DTOImportacaoCDA) Implements ICertidaoDividaAtivaControlador.AtualizarCDA

        Dim resultado As New List(Of DTOImportacaoCDA)

        For Each DTOServico In Servico.AtualizarCDA(pListaIdsCDA, pControleProgresso)
            resultado.Add(New DTOImportacaoCDA With { _
                .Ano = DTOServico.Ano, _
                .Numero = DTOServico.Numero, _
                .Nome = DTOServico.Nome, _
                .ID = DTOServico.ID, _
                .Valor = DTOServico.Valor,
                .Excecao = DTOServico.Excecao,
                .Situacao = DTOServico.Situacao _
            })
        Next

        Return resultado

    End Function

    ''' <summary>
    ''' Returns the raw integration contracts from the same service call that AtualizarCDA uses,
    ''' without converting them to DTOs.
    ''' </summary>
    Public Function AtualizarCDAProcesso(ByVal pListaIdsCDA As IEnumerable(Of Integer), pControleProgresso As ControleProgresso) As IEnumerable(Of DRAVIREL.Integracao.Contracts.CertidaoDividaAtivaContract) Implements ICertidaoDividaAtivaControlador.AtualizarCDAProcesso

        Return Servico.AtualizarCDA(pListaIdsCDA, pControleProgresso)

    End Function

    ''' <summary>
    ''' Updates one CDA by its ID. pCarregaPDF is passed straight to the service.
    ''' </summary>
    Public Function AtualizarCDAProcesso(pIdCDA As Integer, pCarregaPDF As Boolean) As IEnumerable(Of DRAVIREL.Integracao.Contracts.CertidaoDividaAtivaContract) Implements ICertidaoDividaAtivaControlador.AtualizarCDAProcesso

        Return Servico.AtualizarCDA(pIdCDA, pCarregaPDF)

    End Function

    Public Function BuscaSituacaoCDA(ByVal pListaIdsCDA As IEnumerable(Of Integer), pControleProgresso As ControleProgresso) As String Implements ICertidaoDividaAtivaControlador.BuscaSituacaoCDA
        Return Servico.BuscaSituacaoCDA(pListaIdsCDA, pControleProgresso)
    End Function

    ''' <summary>
    ''' Deletes one CDA by ID and reports nothing back. The overload below reports a result per
    ''' certificate.
    ''' </summary>
    Public Sub ExcluirCDA(pIdCDA As Integer) Implements ICertidaoDividaAtivaControlador.ExcluirCDA

        Servico.ExcluirCDA(pIdCDA)

    End Sub

    ''' <summary>
    ''' Returns one DTOImportacaoCDA per item the service reports, including Excecao, so the caller
    ''' can tell which deletions failed.
    ''' </summary>
    Public Function ExcluirCDA(ByVal pListaIdsSelecionados As IEnumerable(Of Integer), pControleProgresso As ControleProgresso) As IEnumerable(Of DTOImportacaoCDA) Implements ICertidaoDividaAtivaControlador.ExcluirCDA

        Dim resultado As New List(Of DTOImportacaoCDA)

        For Each DTOServico In Servico.ExcluirCDA(pListaIdsSelecionados, pControleProgresso)
            resultado.Add(New DTOImportacaoCDA With { _
                .ID = DTOServico.ID, _
                .Ano = DTOServico.Ano, _
                .Numero = DTOServico.Numero, _
                .Nome = DTOServico.Nome, _
                .Valor = DTOServico.Valor, _
                .Excecao = DTOServico.Excecao _
            })
        Next

        Return resultado
    End Function

    ''' <summary>
    ''' Resolves the person type once, by the description "Réu", before the loop. Every returned
    ''' person therefore gets that same type code and description.
    ''' </summary>
    Public Function ObterPessoas(ByVal pAno As Short, ByVal pNumero As Integer) As IEnumerable(Of DTOPessoaProcesso) Implements ICertidaoDividaAtivaControlador.ObterPessoas

        Dim result As New List(Of DTOPessoaProcesso)
        Dim locTipoPessoa As TipoPessoa = TipoPessoaServico.ObterPelaDescricao("Réu")

        For Each pdo In Servico.ObterPessoas(pAno, pNumero)
            result.Add(New DTOPessoaProcesso With {
                       .Codigo = pdo.Codigo,
                       .Nome = pdo.NomeCompleto,
                       .CpfCnpj = pdo.CPFCNPJ,
                       .CodigoTipoPessoa = CShort(locTipoPessoa.Codigo),
                       .DescricaoTipoPessoa = locTipoPessoa.Descricao,
                       .DataNascimento = If(pdo.DataNascimento.HasValue, pdo.DataNascimento.Value.ToString("dd/MM/yyyy"), String.Empty),
                       .Email = pdo.Email,
                       .IsCliente = False
            })
        Next

        Return result

    End Function

    ''' <summary>
    ''' Returns Nothing when no process is linked to that year and number. Otherwise the DTO
    ''' includes the attorney's OAB number and name.
    ''' </summary>
    Public Function ObterDadosProcesso(pAnoCDA As Short, pNumeroCDA As Integer) As DTOProcesso Implements ICertidaoDividaAtivaControlador.ObterDadosProcesso

        Dim dto As DTOProcesso = Nothing

        Dim detalhesProcesso = Servico.ObterDadosProcesso(pAnoCDA, pNumeroCDA)
        If detalhesProcesso IsNot Nothing Then

            dto = New DTOProcesso With {.Codigo = detalhesProcesso.Codigo,
                                        .DataDistribuicao = detalhesProcesso.DataDistribuicao,
                                        .NrDistribuicao = detalhesProcesso.NumeroDistribuicao,
                                        .NumeroOABProcurador = detalhesProcesso.NumeroOABProcurador,
                                        .NomeProcurador = detalhesProcesso.NomeProcurador
                                       }

        End If

        Return dto

    End Function

    ''' <summary>
    ''' The ID-based overload fills only Codigo, DataDistribuicao and NrDistribuicao, leaving the
    ''' attorney fields empty.
    ''' </summary>
    Public Function ObterDadosProcesso(ByVal idCDA As Integer) As DTOProcesso Implements ICertidaoDividaAtivaControlador.ObterDadosProcesso

        Try

            Dim dto As DTOProcesso = Nothing

            Dim detalhesProcesso = Servico.ObterDadosProcesso(idCDA)
            If detalhesProcesso IsNot Nothing Then

                dto = New DTOProcesso With {.Codigo = detalhesProcesso.Codigo,
                                            .DataDistribuicao = detalhesProcesso.DataDistribuicao,
                                            .NrDistribuicao = detalhesProcesso.NumeroDistribuicao
                                           }
            End If

            Return dto

        Catch ex As Exception
            ' Any failure is rethrown as a plain Exception. Its message prefixes the original
            ' message, so callers cannot catch by the original exception type.
            Throw New Exception("Ocorreu um problema ao Obter Dados do Processo pelo Controlador: " & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Throws when the DTO is Nothing. Otherwise only the XML, serialized back to text, and
    ''' DataAtualizacao are sent to the service. Each returned person is reduced to code, CPF/CNPJ
    ''' and abbreviated name.
    ''' </summary>
    Function ObterOuImportarPessoasCDA(pdtoCDA As DTOCertidaoDividaAtiva) As IEnumerable(Of DTOPessoa) Implements ICertidaoDividaAtivaControlador.ObterOuImportarPessoasCDA

        Try

            If (pdtoCDA Is Nothing) Then
                Throw New Exception("Erro no processo de obter ou importar pessoas da CDA (objeto nulo).")
            End If

            Dim dto As New DRAVIREL.Integracao.Contracts.CertidaoDividaAtivaContract With {.XML = pdtoCDA.XML.SerializeToXML(), .DataAtualizacao = pdtoCDA.DataAtualizacao}
            Dim lista As New List(Of Pessoa)

            lista = Servico.ObterOuImportarPessoasCDA(dto)

            Dim listadto As New List(Of DTOPessoa)
            For Each pessoa As Pessoa In lista
                ' Nome is filled from NomeAbreviado, not from the full name that ObterPessoas
                ' uses.
                listadto.Add(New DTOPessoa With {.Codigo = pessoa.Codigo, .CpfCnpj = pessoa.CPFCNPJ, .Nome = pessoa.NomeAbreviado})
            Next

            Return listadto

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Sub ExcluirPessoasCDA(pDTOCDA As DTOCertidaoDividaAtiva) Implements ICertidaoDividaAtivaControlador.ExcluirPessoasCDA

        ' The service receives an entity carrying only ID, Ano and Numero; every other field keeps
        ' its default.
        Dim lcda = New CertidaoDividaAtiva With {.ID = pDTOCDA.ID, .Ano = pDTOCDA.Ano, .Numero = pDTOCDA.Numero}
        Servico.ExcluirPessoasCDA(lcda)

    End Sub

    Public Sub AdicionarPessoaCDA(pIdCDA As Integer, pCodigoPessoa As Integer) Implements ICertidaoDividaAtivaControlador.AdicionarPessoaCDA
        Servico.AdicionarPessoaCDA(pIdCDA, pCodigoPessoa)
    End Sub

    ''' <summary>
    ''' Like ObterPeloAnoENumero, this returns an unfilled DTO rather than Nothing when the ID is
    ''' not found.
    ''' </summary>
    Public Function ObterPeloId(ByVal pId As Integer) As DTOCertidaoDividaAtiva Implements ICertidaoDividaAtivaControlador.ObterPeloId

        Dim dto As New DTOCertidaoDividaAtiva
        Dim cda = Servico.ObterPeloId(pId)

        If (cda IsNot Nothing) Then
            dto = PreencheDTOCDA(dto, cda)
        End If

        Return dto

    End Function

    ''' <summary>
    ''' Executa a operacao de obter a lista de CDAs ligadas a processos.
    ''' </summary>
    ''' <returns>A lista obtida</returns>
    ''' <summary>
    ''' The certidão of that year and number, as ObterPeloAnoENumero gives it, when it is linked to the process
    ''' pCodigoProcesso; a pCodigoProcesso of 0 takes it whatever process it is linked to. Nothing when it is not
    ''' linked to that process.
    ''' </summary>
    Public Function ObterCDAProcesso(pAno As Short, pNumero As Integer, pCodigoProcesso As Integer) As DTOCertidaoDividaAtiva
        ' The process check runs first, so a mismatch returns Nothing. When the process code is 0,
        ' the result is never Nothing, and a missing CDA yields an empty DTO.
        If pCodigoProcesso <> 0 Then
            Dim detalhesProcesso = Servico.ObterDadosProcesso(pAno, pNumero)
            If detalhesProcesso Is Nothing OrElse detalhesProcesso.Codigo <> pCodigoProcesso Then
                Return Nothing
            End If
        End If

        Return ObterPeloAnoENumero(pAno, pNumero)
    End Function

    ''' <summary>
    ''' The service result is materialized with ToList before ForEach runs. Each DTO carries only
    ''' Ano, Numero, NumeroVersao, ID and Valor.
    ''' </summary>
    Public Function ObterListaCDAProcessos() As IEnumerable(Of DTOCertidaoDividaAtiva) Implements ICertidaoDividaAtivaControlador.ObterListaCDAProcessos
        Dim ret As New List(Of DTOCertidaoDividaAtiva)
        Servico.ObterListaCDAProcessos.ToList.ForEach(Sub(x)
                                                          Dim aDTOCert As New DTOCertidaoDividaAtiva With {
                                                            .Ano = x.Ano,
                                                            .Numero = x.Numero,
                                                            .NumeroVersao = x.NumeroVersao,
                                                            .ID = x.ID,
                                                            .Valor = x.ValorTotal
                                                          }
                                                          ret.Add(aDTOCert)
                                                      End Sub
                                            )
        Return ret
    End Function

    ''' <summary>
    ''' Fills the DTO it is given and returns that same instance. Name and CPF/CNPJ come from the
    ''' first Dados entry, while the amount breakdown comes from the last one.
    ''' </summary>
    Private Shared Function PreencheDTOCDA(ByVal retorno As DTOCertidaoDividaAtiva, ByVal locCDA As IXRORA.Dominio.CertidaoDividaAtiva) As DTOCertidaoDividaAtiva
        With retorno
            .Ano = locCDA.Ano
            .Numero = locCDA.Numero
            .Nome = locCDA.XML?.Dados?.FirstOrDefault()?.PartePassiva?.FirstOrDefault()?.NomeRazaoSocial
            .CPFCNPJ = locCDA.XML?.Dados?.FirstOrDefault()?.PartePassiva?.FirstOrDefault()?.CpfCnpj.CpfCnpj
            .DataGeracao = locCDA.DataGeracao
            .DataAtualizacao = locCDA.DataAtualizacao
            .Valor = locCDA.ValorTotal
            ' Sums each entry's principal over every Lancamento of the last Dados entry. For
            ' example, entries with principal 100 and 50 give 150. The result is Nothing when XML,
            ' Dados or Lancamentos is missing.
            .ValorPrincipal = locCDA.XML?.Dados?.LastOrDefault()?.Lancamentos?.Sum(Function(x) x.Valores.Principal.Valor)
            ' Interest, correction and fine are summed the same way as the principal, each over
            ' the last Dados entry's Lancamentos.
            .ValorJuros = locCDA.XML?.Dados?.LastOrDefault()?.Lancamentos?.Sum(Function(x) x.Valores.Juros.Valor)
            .ValorCorrecao = locCDA.XML?.Dados?.LastOrDefault()?.Lancamentos?.Sum(Function(x) x.Valores.Correcao.Valor)
            .ValorMulta = locCDA.XML?.Dados?.LastOrDefault()?.Lancamentos?.Sum(Function(x) x.Valores.Multa.Valor)
            .ID = locCDA.ID
            .Situacao = locCDA.Situacao
            .Integrado = locCDA.Integrado
            .XML = locCDA.XML

        End With
        Return retorno
    End Function

End Class
