' Sends initial and intermediate petitions for a process to the TJE web service, runs process and
' document queries against it, and stores the returned receipt as a new process document. Both
' send paths first run the inconsistency checks, which load the Manifestantes list. The Montar*
' builders then read the first manifestante's credentials from that list and assemble the request
' from the inherited Processo and Peticao. Each PDF is signed into a folder under the application
' base directory, read back, and wrapped with an XML signature. Send failures are recorded through
' AdicionaInconsistencia and return False, while query failures are thrown to the caller.
Imports IXRORA.Dominio
Imports TORRAVO.Utils
Imports LannoLia.modSUCRYPTO
Imports IXRORA.Negocio.WebServiceTJE
Imports System.Globalization
Imports System.Xml
Imports System.IO
Imports System.Text

Namespace IXRORA.Negocio
    ''' <summary>
    ''' Overrides the send and query hooks of IntegracaoTgalnovioServico and relies on inherited
    ''' members such as Processo, Peticao, AdicionaInconsistencia, TratarSucesso and the Carregar*
    ''' loaders.
    ''' </summary>
    Public Class IntegracaoTJERJServico
        Inherits IntegracaoTgalnovioServico

        ''' <summary>
        ''' Key passed with every stored manifestante Senha to supDescriptografaXOR. All three
        ''' request builders use it to fill the password field.
        ''' </summary>
        Private Const CHAVE_SENHA As String = "<CHAVE_SENHA>"
        ''' <summary>
        ''' Filled either by VerificarInconsistenciasManifestante (from the process client) or by
        ''' ConsultarProcessoInterno (from the consultant code). Every builder calls
        ''' Manifestantes.First, so one of those must run before any Montar* method.
        ''' </summary>
        Private Manifestantes As IEnumerable(Of TJEManifestante)

        ''' <summary>
        ''' Returns True only when the service reports success. Every failure, including exceptions,
        ''' becomes an inconsistency and a False result, so this method does not throw.
        ''' </summary>
        Protected Overrides Function EnviarPeticaoInicialInterno() As Boolean
            Dim Peticao As tipoEntregarManifestacaoProcessual = Nothing
            Try
                ' Must come before MontarEstruturaPeticaoInicial, because the checks are what load
                ' Manifestantes for the credentials.
                If Not VerificarInconsistencias() Then Return False

                Peticao = MontarEstruturaPeticaoInicial()

                Dim Resposta As tipoEntregarManifestacaoProcessualResposta = WebServiceTJEServico.Peticionamento(Peticao)

                ' A missing response and a response with sucesso False are both recorded together
                ' with the serialized request, so the exact payload sent can be inspected later.
                If Resposta Is Nothing OrElse Not Resposta.sucesso Then
                    If Resposta Is Nothing Then
                        AdicionaInconsistencia("Ocorreu um problema ao ajuizar o processo, não havendo retorno das informações.", Peticao.SerializeToXML)
                    Else
                        AdicionaInconsistencia(String.Format("Retorno TJ: {0}", Resposta.mensagem), Peticao.SerializeToXML)
                    End If
                    Return False
                Else
                    ' The new process number comes from the response parameter named
                    ' NUMERO_PROCESSO. If that parameter is absent, First throws. If dataOperacao
                    ' is not exactly 14 digits in the form year, month, day, hour, minute, second,
                    ' ParseExact throws. Either exception lands in the Catch below.
                    TratarSucesso(Resposta.parametro.First(Function(x) x.nome = "NUMERO_PROCESSO").valor, DateTime.ParseExact(Resposta.dataOperacao, "yyyyMMddHHmmss", CultureInfo.InvariantCulture))

                    ' Runs only after TratarSucesso, so the receipt is stored only for a petition
                    ' already treated as accepted.
                    SalvarRecibo(Resposta.recibo)

                    Return True
                End If
            Catch ex As Exception
                ' Peticao is still Nothing when the failure happens before or during assembly, so
                ' no XML is attached in that case.
                AdicionaInconsistencia(ex.Message, If(Peticao Is Nothing, Nothing, Peticao.SerializeToXML))

                Return False
            End Try
        End Function

        ''' <summary>
        ''' Sends a petition into a process that already has a distribution number. Like the initial
        ''' send, it reports failure by returning False instead of throwing.
        ''' </summary>
        Protected Overrides Function EnviarPeticaoIntermediariaInterno() As Boolean
            Dim Manifestacao As tipoEntregarManifestacaoProcessual = Nothing
            Try
                ' Reloads the petition first, because the process code used on the next line is
                ' read from the freshly loaded Peticao.
                CarregarPeticao(Peticao.Codigo)
                CarregarProcesso(Peticao.DocumentoProcesso.Processo.Codigo)

                ' Leaves without recording an inconsistency when the petition is archived or the
                ' process has no distribution number yet, since the request needs that number.
                If (Peticao.Status = Status.Arquivado) OrElse (String.IsNullOrWhiteSpace(Processo.NumeroDistribuicao)) Then Return False

                ' Peticao.Envio is copied from Processo.Envio right after this call, so the
                ' petition carries whatever Envio RegistrarEnvio leaves on the process.
                RegistrarEnvio()
                Peticao.Envio = Processo.Envio

                ' Runs after the reloads so that the checks and the Manifestantes lookup see
                ' current process data.
                If Not VerificarInconsistencias() Then Return False

                Manifestacao = MontarEstruturaPeticaoIntercorrente(Processo.NumeroDistribuicao)

                Dim Resposta As tipoEntregarManifestacaoProcessualResposta = WebServiceTJEServico.Peticionamento(Manifestacao)

                If Resposta Is Nothing OrElse Not Resposta.sucesso Then
                    If Resposta Is Nothing Then
                        AdicionaInconsistencia("Ocorreu um problema ao ajuizar o processo, não havendo retorno das informações.", Manifestacao.SerializeToXML)
                    Else
                        AdicionaInconsistencia(String.Format("Retorno TJ: {0}", Resposta.mensagem), Manifestacao.SerializeToXML)
                    End If
                    Return False
                Else
                    ' Unlike the initial send, success is keyed on protocoloRecebimento and not on
                    ' a NUMERO_PROCESSO parameter, because the process number already exists.
                    TratarSucesso(Resposta.protocoloRecebimento, DateTime.ParseExact(Resposta.dataOperacao, "yyyyMMddHHmmss", CultureInfo.InvariantCulture))

                    SalvarRecibo(Resposta.recibo)

                    Return True
                End If
            Catch ex As Exception
                AdicionaInconsistencia(ex.Message, If(Manifestacao Is Nothing, Nothing, Manifestacao.SerializeToXML))

                Return False
            End Try
        End Function

        ''' <summary>
        ''' Unlike the send paths, this method reports every failure by throwing. Manifestantes is
        ''' loaded from codigoConsultante directly, without going through the process client.
        ''' </summary>
        Protected Overrides Function ConsultarProcessoInterno(ByVal codigoConsultante As Integer, ByVal numeroDistribuicao As String, ByVal dataReferencia As Date, ByVal opcaoConsulta As ConsultarProcessoOpcao, ByVal numeroDocumento As String) As Boolean
            Try
                Manifestantes = ManifestanteTJEServico.Carregar(codigoConsultante)
                ' An empty list means the consultant has no credentials. The message names the
                ' person, whose name is looked up through PessoaServico.
                If Manifestantes.Count = 0 Then
                    Dim oPessoaServico As IPessoaServico = New PessoaServico()
                    Throw New Exception(String.Format("Dentre os manifestantes/solicitantes cadastrados, credenciados junto ao TJ, não figura a pessoa ({0}) {1}, parte autora do processo informado!", codigoConsultante, oPessoaServico.ObterPeloCodigo(codigoConsultante).NomeCompleto))
                End If

                ' The request is built only after Manifestantes is known to be non-empty, so the
                ' builder's First call has an element to read.
                Dim Resposta As tipoConsultarProcessoResposta = WebServiceTJEServico.ConsultarProcesso(MontarEstruturaConsultarProcesso(numeroDistribuicao, dataReferencia, opcaoConsulta, numeroDocumento))

                If Resposta Is Nothing OrElse Not Resposta.sucesso Then
                    If Resposta Is Nothing Then
                        Throw New Exception("Ocorreu um erro desconhecido e a consulta não foi realizada.")
                    Else
                        Throw New Exception(String.Format("Mensagem do TJ: ""{0}"".", Resposta.mensagem))
                    End If
                End If

                ' Receives the full response together with the option, so the handler can tell
                ' which parts of the response were requested.
                TratarSucessoConsultaProcessoTJ(numeroDistribuicao, Resposta, opcaoConsulta)

                Return True
            Catch ex As Exception
                ' Messages beginning with the communication-failure prefix are wrapped with a
                ' connectivity hint. Any other exception is rethrown as a plain Exception that
                ' carries only its message.
                If ex.Message.StartsWith("Falha na comunicação com TJE") Then
                    Throw New Exception(String.Format("Mensagem do TJ: ""{0}"".", ex.Message) + vbNewLine + vbNewLine + "Verifique sua conexão com a internet.")
                Else
                    Throw New Exception(ex.Message)
                End If
            End Try
        End Function

        ''' <summary>
        ''' Reads from locally stored query documents, not from the web service. Any exception
        ''' yields Nothing, so callers must handle Nothing as well as an empty list.
        ''' </summary>
        Protected Overrides Function ConsultarDocumentosInterno(ByVal numeroDistribuicao As String) As System.Collections.Generic.List(Of IXRORA.Dominio.ConsultaProcessoTJDocumento)
            Try
                Dim ConsultaProcessoTJDocumentoServico As New ConsultaProcessoTJDocumentoServico()

                Return ConsultaProcessoTJDocumentoServico.Obter(numeroDistribuicao)
            Catch ex As Exception

                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Each check records its problems instead of stopping, so one pass collects every issue.
        ''' The base result then decides whether sending may proceed.
        ''' </summary>
        Protected Overrides Function VerificarInconsistencias() As Boolean
            VerificarInconsistenciasAssunto()
            VerificarInconsistenciasArea()
            VerificarInconsistenciasOrgao()
            VerificarInconsistenciasValorCausa()
            VerificarInconsistenciasManifestante()

            Return MyBase.VerificarInconsistencias()
        End Function

        ''' <summary>
        ''' Uses the first PessoaProcesso flagged Cliente. The manifestante credentials are those
        ''' registered for that person.
        ''' </summary>
        Private Sub VerificarInconsistenciasManifestante()
            Dim Cliente As PessoaProcesso = Processo.PessoasProcesso.FirstOrDefault(Function(x) x.Cliente)

            If Cliente Is Nothing Then
                AdicionaInconsistencia("Não há definição de Cliente no processo.")
            Else
                ' Besides validating, this assignment is what makes Manifestantes available to the
                ' petition builders.
                Manifestantes = ManifestanteTJEServico.Carregar(Cliente.Pessoa.Codigo)

                If Manifestantes.Count = 0 Then
                    AdicionaInconsistencia("Deve ser informado o manifestante do processo.")
                End If
            End If
        End Sub

        ''' <summary>
        ''' Builds the initial-petition request. It takes the process header as Item, attaches every
        ''' signed document, and adds the single MOTIVO_GRERJ_AUSENTE parameter with the code from
        ''' ParametroSAJServico. dataEnvio is the current local time in the 14-digit format.
        ''' </summary>
        Private Function MontarEstruturaPeticaoInicial() As tipoEntregarManifestacaoProcessual
            Return New tipoEntregarManifestacaoProcessual With {
                .idManifestante = Manifestantes.First.Identificador,
                .senhaManifestante = supDescriptografaXOR(Manifestantes.First.Senha, CHAVE_SENHA),
                .Item = MontarCabecalhoProcesso(),
                .documento = MontarEstruturaDocumentos(),
                .parametros = New List(Of tipoParametro) From {
                    New tipoParametro With {
                        .nome = "MOTIVO_GRERJ_AUSENTE",
                        .valor = ParametroSAJServico.ObterCodigoTJEMotivoGRERJAusente().ToString()
                    }
                }.ToArray,
                .dataEnvio = DateTime.Now.ToString("yyyyMMddHHmmss", CultureInfo.InvariantCulture)
           }
        End Function

        ''' <summary>
        ''' Same credentials and documents approach as the initial petition. It sends numeroProcesso
        ''' instead of a header Item, and it has no extra parameters.
        ''' </summary>
        Private Function MontarEstruturaPeticaoIntercorrente(ByVal inDistribuicao As String) As tipoEntregarManifestacaoProcessual
            Return New tipoEntregarManifestacaoProcessual With {
                .idManifestante = Manifestantes.First.Identificador,
                .senhaManifestante = supDescriptografaXOR(Manifestantes.First.Senha, CHAVE_SENHA),
                .numeroProcesso = inDistribuicao,
                .documento = MontarEstruturaDocumentosPeticaoIntercorrente(),
                .dataEnvio = DateTime.Now.ToString("yyyyMMddHHmmss", CultureInfo.InvariantCulture)
           }
        End Function

        ''' <summary>
        ''' Builds a query request for one process. Items and ItemsElementName are parallel arrays:
        ''' the name at each index tells the XML serializer which choice element the value at the
        ''' same index becomes.
        ''' </summary>
        Private Function MontarEstruturaConsultarProcesso(ByVal inDistribuicao As String, ByVal inDataReferencia As DateTime, ByVal inOpcao As ConsultarProcessoOpcao, ByVal inDocumento As String) As tipoConsultarProcesso
            Dim Consulta As New tipoConsultarProcesso

            With Consulta
                .idConsultante = Manifestantes.First.Identificador
                .senhaConsultante = supDescriptografaXOR(Manifestantes.First.Senha, CHAVE_SENHA)

                .numeroProcesso = inDistribuicao
                ' The reference date is sent in the same 14-digit year-to-second format used
                ' elsewhere.
                .dataReferencia = inDataReferencia.ToString("yyyyMMddHHmmss", CultureInfo.InvariantCulture)

                Select Case inOpcao
                    Case ConsultarProcessoOpcao.Movimentacoes
                        .movimentos = True
                        .movimentosSpecified = True

                        .Items = New List(Of Object) From {True}.ToArray

                        .ItemsElementName = New List(Of ItemsChoiceType) From {
                            ItemsChoiceType.incluirCabecalho
                        }.ToArray
                    Case ConsultarProcessoOpcao.TodosDocumentos
                        .Items = New List(Of Object) From {True}.ToArray

                        .ItemsElementName = New List(Of ItemsChoiceType) From {
                            ItemsChoiceType.incluirDocumentos
                        }.ToArray
                    Case ConsultarProcessoOpcao.DocumentoASerConsultado
                        .Items = New List(Of Object) From {inDocumento}.ToArray

                        .ItemsElementName = New List(Of ItemsChoiceType) From {
                            ItemsChoiceType.documento
                        }.ToArray
                End Select
            End With

            Return Consulta
        End Function

        ''' <summary>
        ''' Header of a new process. Competence comes from the subject's area and the locality code
        ''' from the court's forum. nivelSigilo is 0 unless a level was informed. The *Specified
        ''' flags make the serializer emit the matching value-type fields.
        ''' </summary>
        Private Function MontarCabecalhoProcesso() As tipoCabecalhoProcesso
            Dim Cabecalho As New tipoCabecalhoProcesso With {
                .numero = "00000000000000000000",
                .competencia = Processo.Assunto.TipoAcao.Area.CompetenciaSAJ.Codigo,
                .competenciaSpecified = True,
                .codigoLocalidade = Processo.Vara.Orgao.ForoSAJ.Codigo.ToString(),
                .nivelSigilo = If(Processo.NivelSigiloInformado,
                                  NivelSigiloServico.ObterCodigoNivelSigiloTJE(Processo.NivelSigilo.Identificador), 0),
                .prioridade = MontarEstruturaPrioridade(),
                .valorCausa = Processo.ValorCausa,
                .valorCausaSpecified = True,
                .assunto = MontarEstruturaAssuntos(),
                .classeProcessual = 1116,
                .outroParametro = MontarEstruturaDadosCDA(),
                .polo = MontarPoloProcessual()
            }

            Return Cabecalho
        End Function

        ''' <summary>
        ''' Maps the process priority to a one-element text array, such as Idoso to IDOSO. With no
        ''' priority, or a value outside the four cases, it returns Nothing and the field is left
        ''' out.
        ''' </summary>
        Private Function MontarEstruturaPrioridade() As String()
            If Processo.Prioridade.HasValue Then
                Select Case Processo.Prioridade.Value
                    Case PrioridadeProcesso.Idoso
                        Return {"IDOSO"}
                    Case PrioridadeProcesso.ReuPreso
                        Return {"RÉU PRESO"}
                    Case PrioridadeProcesso.DeficienteFisico
                        Return {"DEFICIENTE FÍSICO"}
                    Case PrioridadeProcesso.AntecipacaoTutela
                        Return {"ANTECIPACAO DE TUTELA"}
                End Select
            End If

            Return Nothing
        End Function

        ''' <summary>
        ''' Sends exactly one subject, marked principal, with the local subject code, its
        ''' description and the national parent code.
        ''' </summary>
        Private Function MontarEstruturaAssuntos() As tipoAssuntoProcessual()
            Return New List(Of tipoAssuntoProcessual) From {
                New tipoAssuntoProcessual With {
                    .principal = True,
                    .Item = New tipoAssuntoLocal With {
                        .codigoAssunto = Processo.Assunto.AssuntoSAJ.Codigo,
                        .descricao = Processo.Assunto.Descricao,
                        .codigoPaiNacional = Processo.Assunto.AssuntoSAJ.CodigoPaiNacional
                    }
                }
            }.ToArray
        End Function

        ''' <summary>
        ''' Each certificate adds two parameters in order, DADOS_CDA then BASE_LEGAL. For Numero 42
        ''' the first value starts with 000042, then the year, R$, and the total and UFIR values
        ''' formatted by ToBRCulture, all joined with underscores. With no certificates the result
        ''' is Nothing.
        ''' </summary>
        Private Function MontarEstruturaDadosCDA() As tipoParametro()
            Dim ListaParametro As New List(Of tipoParametro)

            For Each cda In Processo.Certidoes
                ListaParametro.Add(New tipoParametro With {
                    .nome = "DADOS_CDA",
                    .valor = String.Format("{0}_{1}_R$_{2}_{3}", cda.Numero.ToString().PadLeft(6, "0"c),
                                           cda.Ano, cda.ValorTotal.ToBRCulture(), cda.ValorUfir.ToBRCulture())})
                ListaParametro.Add(New tipoParametro With {
                    .nome = "BASE_LEGAL",
                    .valor = MontarBaseLegalCertidao(cda)})
            Next

            Return If(ListaParametro.Count > 0,
                      ListaParametro.ToArray(),
                      Nothing)
        End Function

        ''' <summary>
        ''' Uses only the Dados entry with the highest Numero (OrderBy then Last). Its entries are
        ''' grouped by CodigoTributo, and the first entry of each group supplies two lines: the tax
        ''' with its principal legal basis, and the correction, fine and interest bases.
        ''' </summary>
        Private Function MontarBaseLegalCertidao(ByVal certidao As CertidaoDividaAtiva) As String
            Dim Retorno As New StringBuilder

            For Each lancamento In certidao.XML.Dados.OrderBy(Function(x) x.Numero).Last.Lancamentos.GroupBy(Function(x) x.CodigoTributo)
                Dim Lancamento1 As LancamentoCDAe = lancamento.First

                Retorno.AppendLine(String.Format("Tributo {0} - {1}", Lancamento1.DescricaoTributo, Lancamento1.Valores.Principal.FundamentoLegal))
                Retorno.AppendLine(String.Format("Acréscimos - Correção: {0}, Multa: {1}, Juros {2}", Lancamento1.Valores.Correcao.FundamentoLegal, Lancamento1.Valores.Multa.FundamentoLegal, Lancamento1.Valores.Juros.FundamentoLegal))
            Next

            ' AppendLine ends every line with Environment.NewLine. Removing the last two
            ' characters drops the final CR LF, so the text has no trailing line break.
            Return Retorno.Remove(Retorno.Length - 2, 2).ToString
        End Function

        ''' <summary>
        ''' Persons with TipoPessoa codes 1, 2, 14 or 15 each become their own polo holding a single
        ''' parte. Lawyers and related persons are then picked from the whole process list according
        ''' to that polo.
        ''' </summary>
        Private Function MontarPoloProcessual() As tipoPoloProcessual()
            Dim ListaPoloProcessual As New List(Of tipoPoloProcessual)

            For Each pessoa In Processo.PessoasProcesso.Where(Function(x)
                                                                  Return x.TipoPessoa.Codigo = 1 OrElse
                                                                  x.TipoPessoa.Codigo = 2 OrElse
                                                                  x.TipoPessoa.Codigo = 14 OrElse
                                                                  x.TipoPessoa.Codigo = 15
                                                              End Function)
                Dim Polo As New tipoPoloProcessual

                ' Must run before the parte is built, because the lawyer filter and the
                ' related-person side both read Polo.polo.
                DefinePolo(Polo, pessoa.TipoPessoa.Codigo)

                ' ParteProcesso may be Nothing, in which case legal aid is sent as False and
                ' pending summons as 0.
                Dim ParteProcesso As ParteProcesso = ParteProcessoServico.Carregar(Processo.Codigo, pessoa.Pessoa.Codigo)

                Polo.parte = New List(Of tipoParte) From {
                    New tipoParte With {
                        .assistenciaJudiciaria = (Not ParteProcesso Is Nothing AndAlso ParteProcesso.AssistenciaJudiciaria),
                        .assistenciaJudiciariaSpecified = True,
                        .intimacaoPendente = If(Not ParteProcesso Is Nothing AndAlso ParteProcesso.IntimacaoPendente, 1, 0),
                        .intimacaoPendenteSpecified = True,
                        .Item = MontarEstruturaPessoa(pessoa.Pessoa),
                        .advogado = MontarEstruturaAdvogados(Processo.PessoasProcesso, Polo.polo),
                        .pessoaProcessualRelacionada = MontarEstruturaPessoaProcessualRelacionada(Processo.PessoasProcesso, If(Polo.polo = 0, RelacaoParte.Ativo, RelacaoParte.Passivo))
                    }
                }.ToArray

                ListaPoloProcessual.Add(Polo)
            Next

            Return ListaPoloProcessual.ToArray
        End Function

        ''' <summary>
        ''' Codes 1 and 14 map to AT, and codes 2 and 15 map to PA. Other codes leave the polo
        ''' untouched, but MontarPoloProcessual only passes those four.
        ''' </summary>
        Private Sub DefinePolo(ByVal polo As tipoPoloProcessual, ByVal tipoPessoa As Integer)
            Select Case tipoPessoa
                Case 1, 14
                    polo.polo = modalidadePoloProcessual.AT
                    polo.poloSpecified = True
                Case 2, 15
                    polo.polo = modalidadePoloProcessual.PA
                    polo.poloSpecified = True
            End Select
        End Sub

        ''' <summary>
        ''' Maps a person to the service structure. An identity document is added only when
        ''' NumeroIdentidade is filled, and its issuer is taken from UFIdentidade.Sigla.
        ''' </summary>
        Private Function MontarEstruturaPessoa(ByVal pessoa As Pessoa) As WebServiceTJE.tipoPessoa
            Dim ListaDocumento As New List(Of tipoDocumentoIdentificacao)

            If Not String.IsNullOrEmpty(pessoa.NumeroIdentidade) Then
                ListaDocumento.Add(New tipoDocumentoIdentificacao() With {
                                   .codigoDocumento = pessoa.NumeroIdentidade,
                                   .emissorDocumento = pessoa.UFIdentidade.Sigla,
                                   .tipoDocumento = modalidadeDocumentoIdentificador.CI})
            End If

            Return New WebServiceTJE.tipoPessoa With {
                .nome = pessoa.NomeCompleto,
                .sexo = DefineModalidadeGeneroPessoa(pessoa.Sexo),
                .nomeGenitor = pessoa.NomePai,
                .nomeGenitora = pessoa.NomeMae,
                .dataNascimento = If(pessoa.DataNascimento.HasValue AndAlso Not Date.MinValue.Equals(pessoa.DataNascimento),
                                     pessoa.DataNascimento.Value.ToString("yyyyMMddHHmmss", CultureInfo.InvariantCulture), Nothing),
                .numeroDocumentoPrincipal = ConverteCPFCNPJ(pessoa),
                .tipoPessoa1 = If("J".Equals(CStr(pessoa.NaturezaJuridica)), tipoQualificacaoPessoa.juridica, tipoQualificacaoPessoa.fisica),
                .estadoNatural = If(pessoa.UFNaturalidade Is Nothing, Nothing, pessoa.UFNaturalidade.Sigla),
                .nacionalidade = If((1).Equals(CInt(pessoa.CodigoNacionalidade)), "BR", Nothing),
                .documento = If(ListaDocumento.Count > 0, ListaDocumento.ToArray, Nothing),
                .endereco = MontarEstruturaEndereco(pessoa)
            }
        End Function

        ''' <summary>
        ''' F and M map directly. Any other character, including a blank one, maps to D.
        ''' </summary>
        Private Function DefineModalidadeGeneroPessoa(ByVal sexo As Char) As modalidadeGeneroPessoa
            Select Case sexo
                Case "F"c
                    Return modalidadeGeneroPessoa.F
                Case "M"c
                    Return modalidadeGeneroPessoa.M
                Case Else
                    Return modalidadeGeneroPessoa.D
            End Select
        End Function

        ''' <summary>
        ''' Prefers the single address returned by CarregarEnderecoXML. Only when that is Nothing
        ''' does it send every registered address of the person. If neither source yields an
        ''' address, the result is Nothing.
        ''' </summary>
        Private Function MontarEstruturaEndereco(ByVal pessoa As Pessoa) As WebServiceTJE.tipoEndereco()
            Dim ListaEndereco As New List(Of WebServiceTJE.tipoEndereco)

            Dim oEndereco As EnderecoCDAe = CarregarEnderecoXML(pessoa)

            If Not oEndereco Is Nothing Then
                ListaEndereco.Add(New WebServiceTJE.tipoEndereco With {
                                  .logradouro = oEndereco.Logradouro,
                                  .numero = oEndereco.Numero,
                                  .complemento = oEndereco.Complemento,
                                  .cep = oEndereco.Cep.PadLeft(8, CChar("0")),
                                  .bairro = oEndereco.Bairro,
                                  .cidade = oEndereco.Municipio,
                                  .estado = oEndereco.Uf,
                                  .pais = "BR"}
                                  )
            Else
                For Each oEndereco2 As Endereco In EnderecoServico.CarregarEnderecos(pessoa.Codigo)
                    ListaEndereco.Add(New WebServiceTJE.tipoEndereco With {
                                        .logradouro = oEndereco2.Logradouro,
                                        .numero = oEndereco2.NumeroImovel,
                                        .complemento = oEndereco2.Complemento,
                                        .cep = If(oEndereco2.CEP Is Nothing, Nothing, oEndereco2.CEP.Value.ToString.PadLeft(8, CChar("0"))),
                                        .bairro = oEndereco2.Bairro,
                                        .cidade = oEndereco2.Municipio.Nome,
                                        .estado = oEndereco2.Municipio.UF.Sigla,
                                        .pais = "BR"}
                                    )
                Next
            End If

            Return If(ListaEndereco.Count > 0, ListaEndereco.ToArray, Nothing)
        End Function

        ''' <summary>
        ''' Lists lawyers of the given type with their OAB number, CPF/CNPJ, addresses and whether
        ''' they are preferred for summons in this process. With none, the result is Nothing.
        ''' </summary>
        Private Function MontarEstruturaAdvogados(ByVal pessoasRelacionadas As IEnumerable(Of PessoaProcesso), ByVal polo As modalidadePoloProcessual) As tipoRepresentanteProcessual()
            Dim ListaRepresentanteProcessual As New List(Of tipoRepresentanteProcessual)

            For Each pessoa In pessoasRelacionadas.Where(Function(x)
                                                             Return x.TipoPessoa.Codigo = If(polo = 0, 3, 4)
                                                         End Function)
                ListaRepresentanteProcessual.Add(New tipoRepresentanteProcessual With {
                                                 .nome = pessoa.Pessoa.NomeCompleto,
                                                 .inscricao = AdvogadoServico.ObterNumeroOAB(pessoa.Pessoa.Codigo),
                                                 .numeroDocumentoPrincipal = ConverteCPFCNPJ(pessoa.Pessoa),
                                                 .intimacao = RepresentanteProcessoServico.VerificaPreferencialParaIntimacao(Processo.Codigo, pessoa.Pessoa.Codigo),
                                                 .tipoRepresentante = modalidadeRepresentanteProcessual.A,
                                                 .endereco = MontarEstruturaEndereco(pessoa.Pessoa)}
                                                 )
            Next

            Return If(ListaRepresentanteProcessual.Count > 0, ListaRepresentanteProcessual.ToArray, Nothing)
        End Function

        ''' <summary>
        ''' Considers persons with codes 5, 6 or 10. A person is included only when it has a
        ''' ParteProcesso whose RelacaoParte matches the requested side, so parties without that
        ''' record are skipped.
        ''' </summary>
        Private Function MontarEstruturaPessoaProcessualRelacionada(ByVal pessoasProcesso As IEnumerable(Of PessoaProcesso), ByVal relacaoParte As RelacaoParte) As tipoParte()
            Dim ListaParte As New List(Of tipoParte)

            For Each pessoa In pessoasProcesso.Where(Function(x) x.TipoPessoa.Codigo = 5 OrElse x.TipoPessoa.Codigo = 6 OrElse x.TipoPessoa.Codigo = 10)
                Dim ParteProcesso As ParteProcesso = ParteProcessoServico.Carregar(Processo.Codigo, pessoa.Pessoa.Codigo)

                If Not ParteProcesso Is Nothing AndAlso ParteProcesso.RelacaoParte = relacaoParte Then
                    Dim Parte As New tipoParte With {
                        .assistenciaJudiciaria = ParteProcesso.AssistenciaJudiciaria,
                        .assistenciaJudiciariaSpecified = True,
                        .intimacaoPendente = If(ParteProcesso.IntimacaoPendente, 1, 0),
                        .intimacaoPendenteSpecified = True,
                        .Item = MontarEstruturaPessoa(pessoa.Pessoa)
                   }

                    DefineModalidadeRelacionamentoProcessual(Parte, pessoa.TipoPessoa.Codigo)

                    ListaParte.Add(Parte)
                End If
            Next

            Return If(ListaParte.Count > 0, ListaParte.ToArray, Nothing)
        End Function

        ''' <summary>
        ''' Codes 5 and 6 map to TF, and code 10 maps to AT. Other codes leave the relationship
        ''' unset.
        ''' </summary>
        Private Sub DefineModalidadeRelacionamentoProcessual(ByVal parte As tipoParte, ByVal tipoPessoa As Integer)
            Select Case tipoPessoa
                Case 5, 6
                    parte.relacionamentoProcessual = modalidadeRelacionamentoProcessual.TF
                    parte.relacionamentoProcessualSpecified = True
                Case 10
                    parte.relacionamentoProcessual = modalidadeRelacionamentoProcessual.AT
                    parte.relacionamentoProcessualSpecified = True
            End Select
        End Sub

        ''' <summary>
        ''' Each initial-petition document is signed as a PDF, read back as content, and then given
        ''' an XML signature. Without a TipoDocumentoSAJ, the CNJ type 58 and local type 14 are
        ''' used.
        ''' </summary>
        Private Function MontarEstruturaDocumentos() As WebServiceTJE.tipoDocumento()
            Dim Documentos As New List(Of WebServiceTJE.tipoDocumento)
            Dim oMunicipio As String = ParametrosSistemaLegadoServico.ObterMunicipioPadrao.Nome

            For Each Documento In CarregarDocumentos()
                Dim oDocumento As New WebServiceTJE.tipoDocumento With {
                                .idDocumento = Documento.Sequencia.ToString,
                                .tipoDocumento1 = If(Documento.TipoDocumentoSAJ IsNot Nothing, Documento.TipoDocumentoSAJ.CodigoCNJ.ToString, "58"),
                                .nivelSigilo = If(Documento.NivelSigilo Is Nothing, 0, Documento.NivelSigilo.NivelSigiloTJE.Codigo),
                                .nivelSigiloSpecified = True,
                                .descricao = Documento.Descricao,
                                .tipoDocumentoLocal = If(Documento.TipoDocumentoSAJ IsNot Nothing, Documento.TipoDocumentoSAJ.Codigo.ToString, "14")
                                }

                Dim oCaminhoDocumentoAssinado As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DocumentosAssinados")

                If Not Directory.Exists(oCaminhoDocumentoAssinado) Then
                    Directory.CreateDirectory(oCaminhoDocumentoAssinado)
                End If

                ' The same file path is reused for every document. The signed file is therefore
                ' read into conteudo before the next iteration overwrites it.
                oCaminhoDocumentoAssinado = Path.Combine(oCaminhoDocumentoAssinado, "documentoAssinado.pdf")

                ' The certificate is chosen by Documento.TipoDocumento.Value. A document without a
                ' type throws here, and the exception surfaces in the sending method's Catch.
                Call CertificateHelper.PDFSignature(Documento.Documento, oCaminhoDocumentoAssinado, "Peticionamento eletrônico",
                                                    "Procuradoria Geral do Municipio", oMunicipio, ParametroSAJServico.ObterCertificado(Documento.TipoDocumento.Value))

                oDocumento.conteudo = IO.File.ReadAllBytes(oCaminhoDocumentoAssinado)

                ' Serialization happens after conteudo is set and before assinatura is assigned,
                ' so the signed XML covers the PDF bytes but not the signature field.
                oDocumento.assinatura = MontarAssinatura(oDocumento.SerializeToXML)

                Documentos.Add(oDocumento)
            Next

            Return If(Documentos.Count > 0, Documentos.ToArray, Nothing)
        End Function

        ''' <summary>
        ''' Same signing flow as the initial documents, with defaults 57 and 1 when the type is
        ''' missing. Linked documents use defaults 80 and 54 and are attached under
        ''' documentoVinculado.
        ''' </summary>
        Private Function MontarEstruturaDocumentosPeticaoIntercorrente() As WebServiceTJE.tipoDocumento()
            Dim Documentos As New List(Of WebServiceTJE.tipoDocumento)
            Dim oMunicipio As String = ParametrosSistemaLegadoServico.ObterMunicipioPadrao.Nome

            For Each Documento In CarregarDocumentosPeticaoIntercorrente()
                Dim oDocumento As New WebServiceTJE.tipoDocumento With {
                                .idDocumento = Documento.Sequencia.ToString,
                                .tipoDocumento1 = If(Documento.TipoDocumentoSAJ Is Nothing, "57", Documento.TipoDocumentoSAJ.CodigoCNJ.ToString),
                                .nivelSigilo = If(Documento.NivelSigilo Is Nothing, 0, Documento.NivelSigilo.NivelSigiloTJE.Codigo),
                                .nivelSigiloSpecified = True,
                                .descricao = Documento.Descricao,
                                .tipoDocumentoLocal = If(Documento.TipoDocumentoSAJ Is Nothing, "1", Documento.TipoDocumentoSAJ.Codigo.ToString)
                                }

                Dim oCaminhoDocumentoAssinado As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DocumentosAssinados")

                If Not Directory.Exists(oCaminhoDocumentoAssinado) Then
                    Directory.CreateDirectory(oCaminhoDocumentoAssinado)
                End If

                oCaminhoDocumentoAssinado = Path.Combine(oCaminhoDocumentoAssinado, "documentoAssinado.pdf")

                Call CertificateHelper.PDFSignature(Documento.Documento, oCaminhoDocumentoAssinado, "Peticionamento eletrônico",
                                                    "Procuradoria Geral do Municipio", oMunicipio,
                                                    ParametroSAJServico.ObterCertificado(Documento.TipoDocumento.Value))

                oDocumento.conteudo = IO.File.ReadAllBytes(oCaminhoDocumentoAssinado)

                oDocumento.assinatura = MontarAssinatura(oDocumento.SerializeToXML)

                'Adição de documentos vinculados
                Dim ListaDocumentoVinculado As New List(Of WebServiceTJE.tipoDocumento)
                Dim oContadorVinculado As Integer = 0

                ' The linked-document loader takes no argument, so each main document receives
                ' whatever list that call returns. The counter restarts at 1 for each main
                ' document.
                For Each DocumentoVinculado In CarregarDocumentosVinculadosPeticaoIntercorrente()
                    oContadorVinculado += 1

                    Dim oDocumentoVinculado As New WebServiceTJE.tipoDocumento With {
                                                .idDocumento = DocumentoVinculado.Sequencia.ToString,
                                                .tipoDocumento1 = If(DocumentoVinculado.TipoDocumentoSAJ Is Nothing, "80",
                                                                     DocumentoVinculado.TipoDocumentoSAJ.CodigoCNJ.ToString),
                                                .nivelSigilo = If(DocumentoVinculado.NivelSigilo Is Nothing, 0, DocumentoVinculado.NivelSigilo.NivelSigiloTJE.Codigo),
                                                .nivelSigiloSpecified = True,
                                                .descricao = DocumentoVinculado.Descricao,
                                                .tipoDocumentoLocal = If(DocumentoVinculado.TipoDocumentoSAJ Is Nothing, "54", DocumentoVinculado.TipoDocumentoSAJ.Codigo.ToString)
                                                }

                    oCaminhoDocumentoAssinado = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DocumentosAssinados")

                    If Not Directory.Exists(oCaminhoDocumentoAssinado) Then
                        Directory.CreateDirectory(oCaminhoDocumentoAssinado)
                    End If

                    ' Numbered file names, such as documentoVinculadoAssinado1.pdf and
                    ' documentoVinculadoAssinado2.pdf, keep linked files from overwriting the main
                    ' document's file within one pass.
                    oCaminhoDocumentoAssinado = Path.Combine(oCaminhoDocumentoAssinado, String.Format("documentoVinculadoAssinado{0}.pdf", oContadorVinculado))

                    Call CertificateHelper.PDFSignature(DocumentoVinculado.Documento, oCaminhoDocumentoAssinado, "Anexo do peticionamento eletrônico",
                                                        "Procuradoria Geral do Municipio", oMunicipio,
                                                        ParametroSAJServico.ObterCertificado(DocumentoVinculado.TipoDocumento.Value))

                    oDocumentoVinculado.conteudo = IO.File.ReadAllBytes(oCaminhoDocumentoAssinado)

                    oDocumentoVinculado.assinatura = MontarAssinatura(oDocumentoVinculado.SerializeToXML)

                    ListaDocumentoVinculado.Add(oDocumentoVinculado)
                Next

                If ListaDocumentoVinculado.Count > 0 Then
                    oDocumento.documentoVinculado = ListaDocumentoVinculado.ToArray
                End If

                Documentos.Add(oDocumento)
            Next

            Return If(Documentos.Count > 0, Documentos.ToArray, Nothing)
        End Function

        ''' <summary>
        ''' Always signs with the certificate configured for TipoDocumento.Outro, whatever the
        ''' document type. The result holds one signature entry with the Base64 signature value, the
        ''' KeyInfo text as the chain, and the certificate's CNPJ as signatory.
        ''' </summary>
        Private Function MontarAssinatura(ByVal xml As String) As tipoAssinatura()
            Dim cert As System.Security.Cryptography.X509Certificates.X509Certificate2 = ParametroSAJServico.ObterCertificado(Dominio.TipoDocumento.Outro)
            Dim xml_assinado As System.Security.Cryptography.Xml.SignedXml = CertificateHelper.XMLSignature(xml, cert)

            Dim ListaAssinatura As New List(Of tipoAssinatura)

            ListaAssinatura.Add(New tipoAssinatura With {
                               .assinatura = Convert.ToBase64String(xml_assinado.Signature.SignatureValue),
                               .dataAssinatura = DateTime.Now.ToString("yyyyMMddHHmmss", CultureInfo.InvariantCulture),
                               .cadeiaCertificado = xml_assinado.KeyInfo.GetXml().InnerText,
                               .algoritmoHash = "SHA-1",
                               .signatarioLogin = New List(Of tipoSignatarioSimples) From {
                                   New tipoSignatarioSimples With {
                                       .identificador = CertificateHelper.GetCertificateData(cert).Cnpj,
                                       .dataHora = DateTime.Now.ToString("yyyyMMddHHmmss", CultureInfo.InvariantCulture)
                                   }
                               }.ToArray
                               }
                              )

            Return ListaAssinatura.ToArray
        End Function

        ''' <summary>
        ''' Stores the service receipt as a new document of the current process, using the next
        ''' sequence number. The Processo reference is a new object carrying only the Codigo.
        ''' </summary>
        Private Sub SalvarRecibo(ByVal recibo As Byte())
            DocumentoProcessoServico.Adicionar(New DocumentoProcesso() With {
                                               .Processo = New Processo With {
                                                   .Codigo = Processo.Codigo
                                               },
                                               .Sequencia = DocumentoProcessoServico.ObterProximaSequencia(Processo.Codigo),
                                               .Descricao = "Recibo de entrega da manifestação processual",
                                               .Data = DateTime.Now,
                                               .Documento = recibo
                                               }
                                              )
        End Sub
    End Class
End Namespace
