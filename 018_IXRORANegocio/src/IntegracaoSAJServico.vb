' Sends initial and intermediate petitions to the court's SAJ web service for the Processo and
' Peticao held by the base class IntegracaoTgalnovioServico. Each send follows the same path: the
' checks record inconsistencies, a message object is built and serialized to XML, the attachments
' are loaded, WebServiceSAJServico is called, and TratarResposta decides the outcome before
' TratarSucesso stores the protocol and date. Every exception is caught and stored as an
' inconsistency together with whatever XML was built, so the send methods report failure by
' returning False.
Imports IXRORA.Dominio
Imports TORRAVO.Utils

Namespace IXRORA.Negocio
Public Class IntegracaoSAJServico
    Inherits IntegracaoTgalnovioServico

    ''' <summary>
    ''' xml is declared outside the Try so the Catch can store it; if the failure comes before
    ''' serialization, the inconsistency is stored with Nothing.
    ''' </summary>
    Protected Overrides Function EnviarPeticaoInicialInterno() As Boolean
        Dim xml As String = Nothing

        Try
            ' Validation runs before anything is built, so a process with missing data never
            ' reaches the web service.
            Dim integracaoValida = VerificarInconsistencias()
            If Not integracaoValida Then Return False

            xml = GerarAjuizamento.SerializeToXML()
            Dim anexos = CarregarDocumentos()
            Dim resposta = WebServiceSAJServico.PeticionamentoInicial(Processo.Codigo, Processo.Envio.Codigo, xml, anexos)
            ' Both the sent XML and the returned XML are passed so that every court message is
            ' stored with both documents.
            Dim sucesso = TratarResposta(resposta, xml, resposta.XML_RETORNO)
            If Not sucesso Then Return False

            ' Convert.ToDateTime depends on the current culture. If DataHora cannot be parsed, the
            ' Catch below records it and the method returns False.
            TratarSucesso(resposta.MessageBody.Resposta.Protocolo, Convert.ToDateTime(resposta.MessageBody.Resposta.DataHora), anexos)
            Return True
        Catch e As Exception
            AdicionaInconsistencia(e.Message, xml)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The petition and the process are reloaded from their codes before use. A petition already
    ''' marked as sent, or a process with no distribution number, returns False without recording
    ''' anything.
    ''' </summary>
    Protected Overrides Function EnviarPeticaoIntermediariaInterno() As Boolean
        Dim xml As String = Nothing

        Try
            CarregarPeticao(Peticao.Codigo)
            CarregarProcesso(Peticao.DocumentoProcesso.Processo.Codigo)

            If Peticao.Status = StatusPeticao.PeticaoEnviadaTgalnovio OrElse String.IsNullOrWhiteSpace(Processo.NumeroDistribuicao) Then Return False

            ' Registering the send comes first because Processo.Envio.Codigo becomes the MessageId
            ' code in GerarPeticaoDiversa and is also passed to the web service.
            RegistrarEnvio()
            Peticao.Envio = Processo.Envio

            ' Only Anexo documents are loaded here. They are the ones validated and listed in the
            ' XML's Documentos.
            Dim anexos = DocumentoProcessoServico.CarregarDocumentosProcessoPelaPeticao(Peticao.Codigo, New List(Of TipoDocumento) From {TipoDocumento.Anexo})

            Dim integracaoValida = VerificarInconsistenciasPetIntermediaria(anexos)
            If Not integracaoValida Then Return False

            xml = GerarPeticaoDiversa(anexos).SerializeToXML()

            ' The petition document itself is found by its document sequence and added after
            ' serialization, so it is uploaded with the attachments but not listed among
            ' Documentos.
            Dim anexo = DocumentoProcessoServico.CarregarDocumentosProcesso(Processo.Codigo, New List(Of TipoDocumento) From {TipoDocumento.PeticaoIntermediaria}, Peticao.DocumentoProcesso.Sequencia)
            If anexo Is Nothing Then
                Throw New Exception("Não foi possível carregar a petição intermediária do processo.")
            End If
            anexos.Add(anexo)

            Dim resposta = WebServiceSAJServico.PeticionamentoIntermediario(Peticao.Codigo, Processo.Codigo, Peticao.Envio.Codigo, xml, anexos)
            Dim sucesso = TratarResposta(resposta, xml, resposta.XML_RETORNO)
            If Not sucesso Then Return False

            TratarSucesso(resposta.MessageBody.Resposta.Protocolo, DateTime.Parse(resposta.MessageBody.Resposta.DataHora), anexos)
            Return True
        Catch e As Exception
            AdicionaInconsistencia(e.Message, xml)
            Return False
        End Try
    End Function

    Protected Overrides Function ConsultarProcessoInterno(ByVal codigoConsultante As Integer, ByVal numeroDistribuicao As String, ByVal dataReferencia As Date, ByVal opcaoConsulta As ConsultarProcessoOpcao, ByVal numeroDocumento As String) As Boolean
        Try
            Return True
        Catch e As Exception
            Return False
        End Try
    End Function

    Protected Overrides Function ConsultarDocumentosInterno(ByVal numeroDistribuicao As String) As List(Of ConsultaProcessoTJDocumento)
        Return Nothing
    End Function

    ''' <summary>
    ''' Every check runs even after an earlier one fails, so all problems are recorded in one pass.
    ''' The checks only add inconsistencies, and the base call gives the final result.
    ''' </summary>
    Protected Overrides Function VerificarInconsistencias() As Boolean
        VerificarInconsistenciasAssunto()
        VerificarInconsistenciasArea()
        VerificarInconsistenciasTipoAcao()
        VerificarInconsistenciasOrgao()
        VerificarInconsistenciasValorCausa()
        VerificarInconsistenciasPessoas()
        VerificarInconsistenciasCertidao()

        Return MyBase.VerificarInconsistencias()
    End Function

    ''' <summary>
    ''' Returns after the first message, so an absent action type yields only one complaint.
    ''' </summary>
    Private Sub VerificarInconsistenciasTipoAcao()
        If Not Processo.TipoAcaoInformado Then
            AdicionaInconsistencia("Deve ser informado o Tipo de Ação do processo.")
            Return
        End If

        ' ClasseSAJ.Codigo becomes ProcessoWS.Classe, so it must exist and be positive.
        If Processo.Assunto.TipoAcao.ClasseSAJ Is Nothing OrElse Processo.Assunto.TipoAcao.ClasseSAJ.Codigo <= 0 Then
            AdicionaInconsistencia("Deve ser informado o Código TJ equivalente ao Tipo de Ação")
        End If
    End Sub

    Private Sub VerificarInconsistenciasPessoas()
        ' Uses the same role filter (1, 2, 14, 15) as MontarEstruturaPartes, so exactly the
        ' parties that will be sent get checked. Each faulty party adds its own message, so the
        ' same text can appear more than once.
        For Each pessoaProcesso In Processo.PessoasProcesso.Where(Function(x) x.TipoPessoa.Codigo = 1 OrElse x.TipoPessoa.Codigo = 2 OrElse
                                                                     x.TipoPessoa.Codigo = 14 OrElse x.TipoPessoa.Codigo = 15)
            If String.IsNullOrWhiteSpace(pessoaProcesso.Pessoa.NomeCompleto) Then AdicionaInconsistencia("Nome da Parte deve ser informado.")

            If String.IsNullOrWhiteSpace(pessoaProcesso.Pessoa.NaturezaJuridica) Then AdicionaInconsistencia("Tipo de Pessoa deve ser informado.")
        Next
    End Sub

    ''' <summary>
    ''' Each rule adds at most one message however many certificates break it. DataAtualizacao is
    ''' treated as unset when it equals Date.MinValue.
    ''' </summary>
    Private Sub VerificarInconsistenciasCertidao()
        If Processo.Certidoes.Any(Function(x) x.Numero <= 0) Then AdicionaInconsistencia("Deve ser informado o numero da CDA.")

        If Processo.Certidoes.Any(Function(x) Date.MinValue.Equals(x.DataAtualizacao)) Then AdicionaInconsistencia("Deve ser informada a Data de Emissão da CDA.")
    End Sub

    ''' <summary>
    ''' Intermediate petitions only need the organ and attachment checks, followed by the base
    ''' result.
    ''' </summary>
    Private Function VerificarInconsistenciasPetIntermediaria(documentos As List(Of DocumentoProcesso)) As Boolean
        VerificarInconsistenciasOrgao()
        VerificarInconsistenciasDocumento(documentos)

        Return MyBase.VerificarInconsistencias()
    End Function

    ''' <summary>
    ''' Processo.Envio must already be set, because its code becomes the MessageId code. DateTime is
    ''' the local current time.
    ''' </summary>
    Private Function GerarAjuizamento() As Ajuizamento
        Return New Ajuizamento With {
            .MessageId = New MessageId With {.ServiceId = "Ajuizamento", .Version = "1.0", .MsgDesc = "Ajuizamento", .Code = Processo.Envio.Codigo, .FromAddress = "PGE", .ToAddress = "TJ", .DateTime = Date.Now},
            .MessageBody = New MessageBodyPetIni With {.Processo = GerarProcesso()}
        }
    End Function

    Private Function GerarProcesso() As ProcessoWS
        Return New ProcessoWS With {
            .Foro = Processo.Vara.Orgao.ForoSAJ.Codigo,
            .ValorCausa = CDbl(Processo.ValorCausa).GetValueWithoutDecimalSeparator(),
            .NomePeticaoInicial = NomeArquivoPeticaoInicial(),
            .Competencia = Processo.Assunto.TipoAcao.Area.CompetenciaSAJ.Codigo,
            .Classe = Processo.Assunto.TipoAcao.ClasseSAJ.Codigo,
            .AssuntoPrincipal = Processo.Assunto.AssuntoSAJ.Codigo,
            .Partes = MontarEstruturaPartes(),
            .CDAs = MontarEstruturaCDAs()
        }
    End Function

    ''' <summary>
    ''' Example: process 42 with send 7 gives "PetIni42_7.pdf".
    ''' </summary>
    Private Function NomeArquivoPeticaoInicial() As String
        Return String.Format("PetIni{0}_{1}.pdf", Processo.Codigo, Processo.Envio.Codigo)
    End Function

#Region "Métodos para carga das partes"

    ''' <summary>
    ''' sequencia runs across both lists. For example, author, defendant, author get 1, 2, 3, so
    ''' PartesAtivas holds 1 and 3 and PartesPassivas holds 2.
    ''' </summary>
    Private Function MontarEstruturaPartes() As PartesAtivasPassivas
        Dim parteWS As New PartesAtivasPassivas
        Dim sequencia As Int16 = 0

        For Each parteProcesso In Processo.PessoasProcesso.Where(Function(x) x.TipoPessoa.Codigo = 1 OrElse x.TipoPessoa.Codigo = 2 OrElse
                                                                    x.TipoPessoa.Codigo = 14 OrElse x.TipoPessoa.Codigo = 15)
            Dim pessoaWS As New PessoaWS(parteProcesso.Pessoa.NomeCompleto, parteProcesso.Pessoa.Genero, parteProcesso.Pessoa.TipoPessoa)
            pessoaWS.Endereco = MontarEstruturaEndereco(parteProcesso.Pessoa)

            ' A party is sent without Documento unless the number converts to a positive Long and
            ' a legal nature is given.
            If parteProcesso.Pessoa.CPFCNPJ.ToLong() > 0 AndAlso Not String.IsNullOrWhiteSpace(parteProcesso.Pessoa.NaturezaJuridica) Then
                pessoaWS.Documento = New DocumentoWS With {
                    .Numero = ConverteCPFCNPJ(parteProcesso.Pessoa.CPFCNPJ.ToLong(), parteProcesso.Pessoa.NaturezaJuridica),
                    .Tipo = If(parteProcesso.Pessoa.NaturezaJuridica = "F", "CPF", "CNPJ")
                }
            End If

            sequencia += 1
            Dim parte As New Parte(sequencia, pessoaWS)

            Select Case parteProcesso.TipoPessoa.Codigo
                Case 1, 14 'Autores
                    parteWS.PartesAtivas.Add(parte)
                Case 2, 15 'Reus
                    parteWS.PartesPassivas.Add(parte)
            End Select
        Next

        Return parteWS
    End Function

    ''' <summary>
    ''' The address from the CDA XML takes precedence. Otherwise the first stored address is used,
    ''' and Nothing is returned when there is neither.
    ''' </summary>
    Private Function MontarEstruturaEndereco(pessoa As Pessoa) As EnderecoWS
        'Primeiro verifica se a pessoa possui endereço de CDA no XML
        Dim enderecoCDA = CarregarEnderecoXML(pessoa)
        If enderecoCDA IsNot Nothing Then
            Return New EnderecoWS With {
                .Logradouro = enderecoCDA.Logradouro,
                .Numero = enderecoCDA.Numero,
                .Bairro = enderecoCDA.Bairro,
                .CEP = enderecoCDA.Cep,
                .Complemento = If(String.IsNullOrEmpty(enderecoCDA.Complemento), Nothing, enderecoCDA.Complemento),
                .Municipio = enderecoCDA.Municipio,
                .UF = enderecoCDA.Uf
            }
        End If

        ' Only the first address returned by CarregarEnderecos is used, so that method's order
        ' decides which one it is.
        Dim endereco = EnderecoServico.CarregarEnderecos(pessoa.Codigo).FirstOrDefault()
        If endereco Is Nothing Then Return Nothing

        Return New EnderecoWS With {
                .Logradouro = endereco.Logradouro,
                .Numero = endereco.NumeroImovel,
                .Bairro = endereco.Bairro,
                .CEP = If(endereco.CEP Is Nothing, Nothing, endereco.CEP.Value.ToString()),
                .Complemento = If(String.IsNullOrEmpty(endereco.Complemento), Nothing, endereco.Complemento),
                .Municipio = endereco.Municipio.Nome,
                .UF = endereco.Municipio.UF.Sigla
            }
    End Function

    ''' <summary>
    ''' The backslashes make the dots, slash and dash literal. For example, 12345678901 with "F"
    ''' gives "123.456.789-01", 12345678000195 otherwise gives "12.345.678/0001-95", and shorter
    ''' numbers are padded with leading zeros.
    ''' </summary>
    Private Function ConverteCPFCNPJ(ByVal documento As Long, ByVal naturezaJuridica As Char) As String
        Return String.Format(If(naturezaJuridica = "F", "{0:000\.000\.000-00}", "{0:00\.000\.000\/0000\-00}"), documento)
    End Function

#End Region

#Region "Métodos para carga de CDAs"

    ''' <summary>
    ''' Builds one CDA per certificate. Its inscription term reuses the certificate number along
    ''' with the date and value already set on the CDA.
    ''' </summary>
    Private Function MontarEstruturaCDAs() As List(Of CDA)
        Dim cdas = New List(Of CDA)
        For Each item In Processo.Certidoes
            Dim cda As New CDA(item.Numero, item.DataAtualizacao, CDbl(item.ValorTotal).GetValueWithoutDecimalSeparator(), CDbl(item.ValorTotal).GetValueWithoutDecimalSeparator(), NomeArquivoCDA(item.Ano, item.Numero))
            cda.AdicionarTermoInscricao(item.Numero, cda.DataAtualizacaoNonSerialize, cda.Valor)
            cdas.Add(cda)
        Next

        Return cdas
    End Function

    ''' <summary>
    ''' Example: year 2020, number 15, process 42, send 7 gives "CDA_2020_15_42_7.pdf".
    ''' </summary>
    Private Function NomeArquivoCDA(ano As Short, numero As Integer) As String
        Return String.Format("CDA_{0}_{1}_{2}_{3}.pdf", ano, numero, Processo.Codigo, Processo.Envio.Codigo)
    End Function

#End Region

#Region "Métodos para carga de petições intermediárias"

    Private Function GerarPeticaoDiversa(documentosAnexos As IEnumerable(Of DocumentoProcesso)) As PetDiversa
        Return New PetDiversa With {
            .MessageId = New MessageId With {.ServiceId = "PetDiversa", .Version = "1.0", .MsgDesc = "Peticionamento de Intermediárias Diversas", .Code = Processo.Envio.Codigo, .FromAddress = "PGE", .ToAddress = "TJ", .DateTime = Date.Now},
            .MessageBody = New MessageBodyPetInter With {.Peticao = GerarPeticao(),
             .Partes = GerarPartes(),
             .Documentos = GerarDocumentos(documentosAnexos)}
        }
    End Function

    ''' <summary>
    ''' Processo carries the distribution number, which EnviarPeticaoIntermediariaInterno has
    ''' already checked is not blank.
    ''' </summary>
    Private Function GerarPeticao() As PeticaoWS
        Return New PeticaoWS With {
            .Foro = Processo.Vara.Orgao.ForoSAJ.Codigo,
            .NomePeticao = NomeArquivoPeticaoIntermediaria(Peticao.DocumentoProcesso.Sequencia),
            .Processo = Processo.NumeroDistribuicao,
            .Tipo = Peticao.TipoDiversa.Codigo
        }
    End Function

    Private Function GerarPartes() As PartesWS
        Return New PartesWS With {
            .Parte = New ParteWS With {.Tipo = "Solicitante",
            .Nome = NomeAutorPrincipal()}
        }
    End Function

    ''' <summary>
    ''' Each attachment is named with its own document sequence. An empty list is returned as
    ''' Nothing.
    ''' </summary>
    Private Function GerarDocumentos(documentosAnexos As IEnumerable(Of DocumentoProcesso)) As List(Of Documento)
        Dim documentos = New List(Of Documento)
        For Each item In documentosAnexos
            documentos.Add(New Documento With {.Nome = NomeArquivoPeticaoIntermediaria(item.Sequencia), .Tipo = item.TipoDocumentoSAJ.Codigo})
        Next

        Return If(documentos.Count > 0, documentos, Nothing)
    End Function

    ''' <summary>
    ''' Example: process 42, sequence 3 gives "PetInter42_3.pdf".
    ''' </summary>
    Private Function NomeArquivoPeticaoIntermediaria(numeroSequencia As Integer) As String
        Return String.Format("PetInter{0}_{1}.pdf", Processo.Codigo, numeroSequencia)
    End Function

    ''' <summary>
    ''' Takes the first principal party with role 1 or 14, and returns Nothing when there is none.
    ''' </summary>
    Private Function NomeAutorPrincipal() As String
        Dim pessoaProcesso = Processo.PessoasProcesso.FirstOrDefault(Function(x) x.PessoaPrincipal AndAlso (x.TipoPessoa.Codigo = 1 OrElse x.TipoPessoa.Codigo = 14))
        Return If(pessoaProcesso Is Nothing, Nothing, pessoaProcesso.Pessoa.NomeCompleto)
    End Function

#End Region

    ''' <summary>
    ''' Only the first message's code decides success. An empty Mensagens list throws, and the
    ''' callers' Catch records that. On failure, every message is stored with its code and both XML
    ''' documents.
    ''' </summary>
    Private Function TratarResposta(resposta As Message, xml As String, xmlRetorno As String) As Boolean
        Dim status = resposta.MessageBody.Resposta.Mensagens(0).Codigo
        If status.Equals(StatusRespostaTJ.Sucesso) Then
            Return True
        End If

        For Each item In resposta.MessageBody.Resposta.Mensagens
            AdicionaInconsistencia(String.Format("Retorno TJ: {0}", item.Descricao), item.Codigo, xml, xmlRetorno)
        Next

        Return False
    End Function

End Class
End Namespace
