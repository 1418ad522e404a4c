' Sends initial and intermediate petitions to the court through subclass hooks, records the
' outcome, and stores court query results. Each public Enviar method sets the phase, which steers
' every later branch, then calls its MustOverride Interno hook. Subclasses report problems through
' AdicionaInconsistencia and success through TratarSucesso. A failure persists the collected
' inconsistencies, flags the process or petition, and saves a Rejeitado status in SAJ_Integracao.
' A success writes an andamento, updates process, petition, certidões and documents, and saves
' Sucesso. Process, petition, phase and the inconsistency list live on the instance, so calls on
' one instance share them.
Imports DRAVIREL.Integracao.Contracts.TJO
Imports DRAVIREL.Integracao.Proxies.TJO
Imports System.Globalization
Imports System.Security.Cryptography
Imports System.Text
Imports System.Xml
Imports System.Xml.Serialization
Imports itext = iTextSharp.text
Imports itextPdf = iTextSharp.text.pdf
Imports modSUSQL = LannoLia.modSUSQL
Imports IXRORA.Dominio
Imports TORRAVO.Utils
Imports VB6 = VBLibrary.VB6Methods
Imports System.Xml.Linq

Namespace IXRORA.Negocio
''' <summary>
''' Abstract base class: subclasses supply the four Interno hooks, while the send flow, the error
''' handling and the persistence of results stay here.
''' </summary>
Public MustInherit Class IntegracaoTgalnovioServico
  Implements IIntegracaoTgalnovioServico

#Region "Atributos"

  ''' <summary>
  ''' Process being sent; loaded by CarregarProcesso and read by AdicionaInconsistencia,
  ''' TratarSucesso, SalvarStatus and the Verificar checks, so it must be set before any of them
  ''' run.
  ''' </summary>
  Private _Processo As Processo
  ''' <summary>
  ''' Petition for the intermediate phase. EnviarPeticaoIntermediaria sets a stub holding only
  ''' Codigo, and CarregarPeticao replaces it with the loaded record.
  ''' </summary>
  Private _Peticao As SAJPeticaoIntermediaria
  Private _certidaoDividaAtivaServico As ICertidaoDividaAtivaServico
  ''' <summary>
  ''' Stays Nothing until the first AdicionaInconsistencia creates it, so readers test for Nothing
  ''' as well as for an empty list.
  ''' </summary>
  Private _Inconsistencias As IList(Of InconsistenciaIntegracaoSAJ)
  ''' <summary>
  ''' Current phase. Each Enviar method sets it first, and it chooses the branch in TratarSucesso,
  ''' GravarInconsistencias, SalvarStatus, ObterSequenciaDocumento and the phase label.
  ''' </summary>
  Private _Fase As FaseIntegracao

#End Region

#Region "Propriedades"

  Protected Property Processo() As Processo
    Get
      Return _Processo
    End Get
    Set(ByVal value As Processo)
      _Processo = value
    End Set
  End Property

  Protected Property Peticao() As SAJPeticaoIntermediaria
    Get
      Return _Peticao
    End Get
    Set(ByVal value As SAJPeticaoIntermediaria)
      _Peticao = value
    End Set
  End Property

  Private ReadOnly Property CertidaoDividaAtivaServico() As ICertidaoDividaAtivaServico
    Get
      ' Created on first use and then reused for the lifetime of the instance.
      If _certidaoDividaAtivaServico Is Nothing Then
        _certidaoDividaAtivaServico = New CertidaoDividaAtivaServico()
      End If
      Return _certidaoDividaAtivaServico
    End Get
  End Property

  Private Property Inconsistencias() As IList(Of InconsistenciaIntegracaoSAJ)
    Get
      Return _Inconsistencias
    End Get
    Set(ByVal value As IList(Of InconsistenciaIntegracaoSAJ))
      _Inconsistencias = value
    End Set
  End Property

  Private Property Fase() As FaseIntegracao
    Get
      Return _Fase
    End Get
    Set(ByVal value As FaseIntegracao)
      _Fase = value
    End Set
  End Property

  ''' <summary>
  ''' Label stored on each inconsistency; SalvarProcessoAjuizado also uses it as a key when removing
  ''' older inconsistencies. Any phase outside the two cases yields an empty string.
  ''' </summary>
  Private ReadOnly Property FaseIntegracaoDescricao() As String
    Get
      Select Case Fase
        Case FaseIntegracao.PeticaoInicial
          Return "Pet. Inicial"
        Case FaseIntegracao.PeticaoIntermediaria
          Return "Pet. Intermediária"
      End Select
      Return String.Empty
    End Get
  End Property

#End Region

#Region "Métodos públicos"

  ''' <summary>
  ''' Returns True only when the subclass reports a successful send. Every failure path records
  ''' inconsistencies where possible and returns False instead of throwing.
  ''' </summary>
  Public Function EnviarPeticaoInicial(ByVal codigoProcesso As Integer) As Boolean Implements IIntegracaoTgalnovioServico.EnviarPeticaoInicial

    Try

      ' Set before anything else so that inconsistencies raised while loading or checking already
      ' carry the initial-phase label.
      Fase = FaseIntegracao.PeticaoInicial

      CarregarProcesso(codigoProcesso)

      ' A process that is not eligible returns False without recording any inconsistency.
      If Not VerificarSeProcessoPodeSerPeticionado() Then
        Return False
      End If

      ' Must run before the subclass send: AdicionaInconsistencia reads Processo.Envio.Codigo, and
      ' this call also clears messages left by an earlier send on the same instance.
      RegistrarEnvio()

      Dim enviado As Boolean = EnviarPeticaoInicialInterno()

      If enviado Then
        Return True
      Else
        ' The hook returned False, so it is expected to have added inconsistencies already;
        ' GravarInconsistencias does nothing when the list is empty.
        GravarInconsistencias()
      End If

    Catch ex As Exception
      ' Turns the exception into a recorded inconsistency, or rethrows it when no process has been
      ' loaded.
      TratarExcecao(ex)
    End Try

    ' Reached after a failed send or after an exception was handled.
    Return False

  End Function

#End Region

  Protected MustOverride Function EnviarPeticaoInicialInterno() As Boolean

  Public Function EnviarPeticaoIntermediaria(ByVal codigoPeticao As Long) As Boolean Implements IIntegracaoTgalnovioServico.EnviarPeticaoIntermediaria

    Try

      Fase = FaseIntegracao.PeticaoIntermediaria

      ' Only Codigo is filled here; loading the full petition, and the process, is left to the
      ' subclass hook, for example through CarregarPeticao and CarregarProcesso.
      Peticao = New SAJPeticaoIntermediaria() With {
        .Codigo = codigoPeticao
      }

      Dim enviado As Boolean = EnviarPeticaoIntermediariaInterno()

      If enviado Then
        Return True
      Else
        GravarInconsistencias()
      End If

    Catch ex As Exception
      TratarExcecao(ex)
    End Try

    Return False

  End Function

  Protected MustOverride Function EnviarPeticaoIntermediariaInterno() As Boolean

  ''' <summary>
  ''' Pure pass-through to the subclass, with no phase or inconsistency handling.
  ''' </summary>
  Public Function ConsultarProcesso(codigoConsultante As Integer, numeroDistribuicao As String, dataReferencia As Date, opcaoConsulta As ConsultarProcessoOpcao, numeroDocumento As String) As Boolean Implements IIntegracaoTgalnovioServico.ConsultarProcesso
    Try
      Return ConsultarProcessoInterno(codigoConsultante, numeroDistribuicao, dataReferencia, opcaoConsulta, numeroDocumento)
    Catch ex As Exception
      ' Rethrows as a plain Exception carrying only the message, so callers see neither the
      ' original exception type nor an inner exception.
      Throw New Exception(ex.Message)
    End Try
  End Function

  Protected MustOverride Function ConsultarProcessoInterno(codigoConsultante As Integer, numeroDistribuicao As String, dataReferencia As Date, opcaoConsulta As ConsultarProcessoOpcao, numeroDocumento As String) As Boolean

  Public Function ConsultarDocumentos(numeroDistribuicao As String) As List(Of ConsultaProcessoTJDocumento) Implements IIntegracaoTgalnovioServico.ConsultarDocumentos

    Try
      Return ConsultarDocumentosInterno(numeroDistribuicao)
    Catch ex As Exception
      ' Same wrapping as in ConsultarProcesso: only the message survives.
      Throw New Exception(ex.Message)
    End Try

  End Function

  Protected MustOverride Function ConsultarDocumentosInterno(numeroDistribuicao As String) As List(Of ConsultaProcessoTJDocumento)

  Protected Sub CarregarProcesso(ByVal codigoProcesso As Integer)

    Dim servico As IProcessoServico = New ProcessoServico()
    ' Replaces the whole Processo object; any Envio set earlier on the previous object is not
    ' kept.
    Processo = servico.CarregarProcesso(codigoProcesso)

  End Sub

  Protected Sub CarregarPeticao(ByVal codigoPeticao As Long)

    ' Replaces the stub set by EnviarPeticaoIntermediaria with the stored petition, including its
    ' DocumentoProcesso, which the sequence lookup and the document loaders read.
    Peticao = SAJPeticaoIntermediariaServico.Carregar(codigoPeticao)

  End Sub

  Protected Sub RegistrarEnvio()

    ' A single-process shipment: the initial and final process codes are both this process, the
    ' process count is 1, and the certidão count is the number of certidões on the process at this
    ' moment.
    Processo.Envio = New Envio() With {
        .Codigo = ParametrosSistemaLegadoServico.ObterProximoCodigoEnvio(),
        .CodigoProcessoInicial = Processo.Codigo,
        .CodigoProcessoFinal = Processo.Codigo,
        .Data = modSUSQL.supRetornaDataServidor,
        .QuantidadeCertidoes = Processo.Certidoes.Count,
        .QuantidadeProcessos = 1
      }

    ' The shipment is persisted before the court call, so it exists even if that call later fails.
    EnvioServico.Adicionar(Processo.Envio)

    If Inconsistencias IsNot Nothing Then
      ' Clears messages from a previous send on this instance so they are neither saved again nor
      ' counted against this one.
      Inconsistencias.Clear()
    End If

  End Sub

#Region "Métodos protegidos de inconsistência"

  Private Sub TratarExcecao(ByVal excecao As Exception)

    ' Without a loaded process no inconsistency can be built, since AdicionaInconsistencia needs
    ' Processo.Codigo, so the original exception propagates to the caller.
    If Processo Is Nothing Then
      Throw excecao
    End If

    ' The exception message becomes a single inconsistency with error code 0 and no XML, and it is
    ' saved right away.
    AdicionaInconsistencia(excecao.Message())
    GravarInconsistencias()

  End Sub

  Protected Overridable Function VerificarInconsistencias() As Boolean

    ' True means no problems were found: a list that was never created, or an empty one, both
    ' pass. For example, two recorded messages give Count 2, so the result is False.
    Return Inconsistencias Is Nothing OrElse Not Inconsistencias.Count > 0

  End Function

  Protected Sub VerificarInconsistenciasAssunto()

    If Not Processo.AssuntoInformado Then
      AdicionaInconsistencia("Deve ser informado o Assunto do processo.")
    Else
      ' Reloads the full assunto from the area, tipo de ação and assunto codes already on the
      ' process, replacing the partial object before its court equivalent is checked.
      Processo.Assunto = AssuntoServico.Carregar(Processo.Assunto.TipoAcao.Area.Codigo, Processo.Assunto.TipoAcao.Codigo, Processo.Assunto.Codigo)
      ' A missing court equivalent and a code of zero or less are treated alike.
      If Processo.Assunto.AssuntoSAJ Is Nothing OrElse Processo.Assunto.AssuntoSAJ.Codigo <= 0 Then
        AdicionaInconsistencia("Deve ser informado o Código TJ equivalente ao Assunto.")
      End If
    End If

  End Sub

  Protected Sub VerificarInconsistenciasArea()

    If Not Processo.AreaInformada Then
      AdicionaInconsistencia("Deve ser informada a Área do processo.")
    Else
      ' The reloaded área is stored inside Processo.Assunto.TipoAcao, not on the process itself,
      ' and that is where the court competence is read.
      Processo.Assunto.TipoAcao.Area = AreaServico.Carregar(Processo.Area)
      If Processo.Assunto.TipoAcao.Area.CompetenciaSAJ Is Nothing OrElse Processo.Assunto.TipoAcao.Area.CompetenciaSAJ.Codigo <= 0 Then
        AdicionaInconsistencia("Deve ser informado o Código TJ equivalente à Área.")
      End If
    End If

  End Sub

  Protected Sub VerificarInconsistenciasOrgao()

    If Not Processo.OrgaoInformado Then
      AdicionaInconsistencia("Deve ser informado o Órgão do processo.")
    Else
      ' The reloaded órgão is stored on Processo.Vara, and its court forum code must be greater
      ' than zero.
      Processo.Vara.Orgao = OrgaoServico.Carregar(Processo.Orgao)
      If Processo.Vara.Orgao.ForoSAJ Is Nothing OrElse Processo.Vara.Orgao.ForoSAJ.Codigo <= 0 Then
        AdicionaInconsistencia("Deve ser informado o Código TJ equivalente ao Órgão.")
      End If
    End If

  End Sub

  Protected Sub VerificarInconsistenciasValorCausa()

    ' Zero, negative and null values all produce the same message.
    If Processo.ValorCausa <= 0 OrElse modSUSQL.supIsNull(Processo.ValorCausa) Then
      AdicionaInconsistencia("Deve ser informado o Valor da Causa.")
    End If

  End Sub

  Protected Sub VerificarInconsistenciasDocumento(ByVal documentos As List(Of DocumentoProcesso))

    ' Adds one message when any document lacks a court document type, however many documents lack
    ' it.
    If documentos.Any(Function(x) x.TipoDocumentoSAJ Is Nothing) Then
      AdicionaInconsistencia("Código do DocumentoSAJ não pode ser nulo")
    End If

  End Sub

  Protected Sub AdicionaInconsistencia(ByVal mensagem As String)

    ' The shorter overloads all forward to the full one, defaulting the error code to 0 and both
    ' XML texts to Nothing.
    AdicionaInconsistencia(mensagem, 0, Nothing, Nothing)

  End Sub

  Protected Sub AdicionaInconsistencia(ByVal mensagem As String, ByVal xml As String)

    AdicionaInconsistencia(mensagem, 0, xml, Nothing)

  End Sub

  Protected Sub AdicionaInconsistencia(ByVal mensagem As String, ByVal codigoErro As Integer)

    AdicionaInconsistencia(mensagem, codigoErro, Nothing, Nothing)

  End Sub

  Protected Sub AdicionaInconsistencia(ByVal mensagem As String, ByVal xml As String, ByVal xmlRetorno As String)

    AdicionaInconsistencia(mensagem, 0, xml, xmlRetorno)

  End Sub

  Protected Sub AdicionaInconsistencia(ByVal mensagem As String, ByVal codigoErro As Integer, ByVal xml As String, ByVal xmlRetorno As String)

    ' Creates the list on first use, so GravarInconsistencias has something to save.
    If Inconsistencias Is Nothing Then
      Inconsistencias = New List(Of InconsistenciaIntegracaoSAJ)()
    End If

    ' Links the inconsistency to a fresh Processo holding only the code, to the current shipment,
    ' to the phase label and, in the intermediate phase, to the petition document's sequence.
    ' Processo.Envio must already be set.
    Inconsistencias.Add(New InconsistenciaIntegracaoSAJ() With {
                          .Processo = New Processo() With {
                            .Codigo = Processo.Codigo
                          },
                          .CodigoEnvio = Processo.Envio.Codigo,
                          .CodigoErro = codigoErro,
                          .FaseIntegracao = FaseIntegracaoDescricao,
                          .Mensagem = mensagem,
                          .SequenciaDocumentoProcesso = ObterSequenciaDocumento(),
                          .XML = xml,
                          .XML_RETORNO = xmlRetorno
                        })

  End Sub

  Private Function ObterSequenciaDocumento() As Integer

    ' A sequence is reported only for an intermediate petition whose document is loaded; in every
    ' other case the result is 0, which is also the value used when inconsistencies are removed.
    If Fase = FaseIntegracao.PeticaoIntermediaria AndAlso Peticao IsNot Nothing AndAlso Peticao.DocumentoProcesso IsNot Nothing Then
      Return Peticao.DocumentoProcesso.Sequencia
    End If

    Return 0

  End Function

  Private Sub GravarInconsistencias()

    ' With nothing collected, nothing is written and the integration status is left as it was.
    If Inconsistencias IsNot Nothing AndAlso Inconsistencias.Count > 0 Then

      InconsistenciaIntegracaoSAJServico.Adicionar(Inconsistencias)

      Select Case Fase
        Case FaseIntegracao.PeticaoInicial
          ' Initial phase: only the in-memory flag is set here; it is saved by the process update
          ' below.
          Processo.RejeitadoTJ = True
        Case FaseIntegracao.PeticaoIntermediaria
          ' Intermediate phase: the petition is marked inconsistent and any protocol number and
          ' date are cleared before it is saved, so a rejected petition keeps no protocol.
          Peticao.Status = SituacaoPeticaoIntermediaria.Inconsistente
          Peticao.DataProtocolo = Nothing
          Peticao.Protocolo = String.Empty
          SAJPeticaoIntermediariaServico.Atualizar(Peticao)
      End Select

      ProcessoServico.AtualizarProcessoComInconsistenciaNaIntegracao(Processo)
      ' Records the rejection in SAJ_Integracao; in the intermediate phase
      ' ObterStatusPeticaoIntermediaria may store Enviado instead.
      SalvarStatus(IntegracaoStatus.Rejeitado)
    End If

  End Sub

#End Region

#Region "Métodos protegidos de sucesso"

  Protected Sub TratarSucesso(ByVal protocolo As String, ByVal dataProtocolo As Date)
    ' Convenience overload for a success with no documents to update.
    TratarSucesso(protocolo, dataProtocolo, New List(Of DocumentoProcesso)())
  End Sub

  Protected Sub TratarSucesso(ByVal protocolo As String, ByVal dataProtocolo As Date, ByVal documentos As IEnumerable(Of DocumentoProcesso))

    ' The next andamento sequence is read now, before any other write for this process.
    Dim novoAndamento = New Andamento() With {
        .Processo = New Processo() With {
          .Codigo = Processo.Codigo
        },
        .Sequencia = AndamentoServico.ObterProximaSequencia(Processo.Codigo)
      }

    Select Case Fase

      Case FaseIntegracao.PeticaoInicial
        ' Initial phase: the court protocol becomes the distribution number, its date becomes the
        ' distribution date, and an earlier rejection is cleared.
        Processo.NumeroDistribuicao = protocolo
        Processo.DataDistribuicao = dataProtocolo
        Processo.RejeitadoTJ = False
        Processo.Fase = ParametroSAJServico.ObterFasePeticaoInicial()
        novoAndamento.Descricao = "Peticionamento Inicial Eletrônico"
        ' The initial-phase andamento is stamped with the local clock, not with the protocol date.
        novoAndamento.DataInicio = DateTime.Now()
        novoAndamento.DataUltimoMovimento = DateTime.Now()
        novoAndamento.TipoAto = TipoAto.PeticaoInicial
        novoAndamento.Fase = Processo.Fase

      Case FaseIntegracao.PeticaoIntermediaria
        ' Intermediate phase: the petition keeps the protocol and its date. The andamento text
        ' joins protocol and date, the date written in the current culture's default format.
        Peticao.Status = SituacaoPeticaoIntermediaria.Peticionada
        Peticao.DataProtocolo = dataProtocolo
        Peticao.Protocolo = protocolo
        Processo.Fase = ParametroSAJServico.ObterFasePeticaoIntermediaria()
        novoAndamento.Descricao = "Recibo de entrega da manifestação processual sob número " & protocolo & " em " & dataProtocolo
        novoAndamento.DataInicio = dataProtocolo
        novoAndamento.DataUltimoMovimento = dataProtocolo
        novoAndamento.TipoAto = TipoAto.PeticaoIntermediaria
        novoAndamento.Fase = Processo.Fase

    End Select

    ' All persistence happens there, after the in-memory objects have been updated above.
    SalvarProcessoAjuizado(novoAndamento, documentos)

  End Sub

  Protected Sub TratarSucessoConsultaProcessoTJ(numeroDistribuicao As String, respostaConsulta As WebServiceTJE.tipoConsultarProcessoResposta, opcaoConsulta As ConsultarProcessoOpcao)
    ' Stores a court query answer in one of three ways, chosen by the option; any other option
    ' stores nothing.
    Select Case opcaoConsulta
      Case ConsultarProcessoOpcao.Documento
        ' Single-document mode: each returned document is saved directly.
        Dim servicoTJ As IProcessoTJDocumentoServico = New ProcessoTJDocumentoServico()
        If Not VB6.IsNothing6(respostaConsulta.processo.documento) Then
          For Each r As WebServiceTJE.tipoDocumento In respostaConsulta.processo.documento
            ' When idDocumento is empty and the element sits in Any under the name
            ' documentoVinculado, the fields are copied from that element's attributes so the
            ' common save below can use them.
            If VB6.IsNothing6(r.idDocumento) AndAlso Not VB6.IsNothing6(r.Any) AndAlso r.Any.Name.Equals("documentoVinculado") Then
              r.idDocumento = r.Any.Attributes("idDocumento").Value
              ' CInt on the attribute text throws when nivelSigilo is missing or not numeric.
              r.nivelSigilo = CInt(r.Any.Attributes("nivelSigilo").Value)
              r.tipoDocumentoLocal = r.Any.Attributes("tipoDocumentoLocal").Value
              r.descricao = r.Any.Attributes("descricao").Value
              r.tipoDocumento1 = r.Any.Attributes("tipoDocumento").Value
              r.dataHora = r.Any.Attributes("dataHora").Value
              r.idDocumentoVinculado = r.Any.Attributes("idDocumentoVinculado").Value
              r.outroParametro = AnyParametro(r.Any).ToArray()
              ' Content comes from the base64 text of a conteudo child element, or Nothing when
              ' there is none.
              r.conteudo = AnyConteudo(r.Any)
            End If
            ' Each document must carry a NUMERO_FOLHA_VIRTUAL parameter: without it FirstOrDefault
            ' returns Nothing and reading valor throws. The dataHora text must match
            ' yyyyMMddHHmmss exactly.
            If Not servicoTJ.Adicionar(New ProcessoTJDocumento() With {
                                        .Numero = numeroDistribuicao,
                                        .Documento = r.idDocumento,
                                        .NivelSigilo = r.nivelSigilo,
                                        .TipoDocumentoLocal = r.tipoDocumentoLocal,
                                        .Descricao = r.descricao,
                                        .TipoDocumento = r.tipoDocumento1,
                                        .DataHora = Date.ParseExact(r.dataHora, "yyyyMMddHHmmss", CultureInfo.InvariantCulture()),
                                        .DocumentoPai = If(VB6.IsNothing6(r.idDocumentoVinculado), Nothing, r.idDocumentoVinculado),
                                        .Pagina = CInt(r.outroParametro.Where(Function(x) x.nome.Equals("NUMERO_FOLHA_VIRTUAL")).FirstOrDefault().valor),
                                        .Conteudo = r.conteudo
                                    }) Then
              ' A failed save aborts the loop, leaving the documents already saved in place.
              Throw New Exception("Não foi possível gravar documento oriundo do TJ no banco de dados.")
            End If
          Next
        End If
      Case ConsultarProcessoOpcao.DadosBasico
        Dim servicoDadoBasicoTJ As New ConsultaProcessoTJDadoBasicoServico()
        ' Basic-data mode stores the whole serialized processo node, stamped with the current
        ' time.
        If Not servicoDadoBasicoTJ.Adicionar(New ConsultaProcessoTJDadoBasico() With {
                                               .Numero = numeroDistribuicao,
                                               .DataUltimaConsulta = DateTime.Now(),
                                               .TextoXML = respostaConsulta.processo.SerializeToXML()
                                               }) Then
          Throw New Exception("Não foi possível gravar a consulta no banco de dados.")
        End If
      Case ConsultarProcessoOpcao.Documentos
        ' One timestamp is shared by every document from this answer.
        Dim dataHoraConsulta As DateTime = DateTime.Now()
        If Not VB6.IsNothing6(respostaConsulta.processo.documento) Then
          For Each r As WebServiceTJE.tipoDocumento In respostaConsulta.processo.documento
            ' The query record is written first; it either returns True or throws, so the three
            ' saves below always follow.
            If TratarConsultaProcessoTJDocumento(numeroDistribuicao, dataHoraConsulta, opcaoConsulta, r) Then
              TratarProcessoTJDocumento(numeroDistribuicao, r)
              ' Documents linked through the Any element and through the nested documentoVinculado
              ' array are handled separately; each helper returns False when its source is absent.
              TratarProcessoTJDocumentoVinculadoFromAny(numeroDistribuicao, r)
              TratarProcessoTJDocumentoVinculado(numeroDistribuicao, r)
            End If
          Next
        End If
    End Select

  End Sub

#End Region

  ''' <summary>
  ''' Private phase marker; the values 0 and 1 are only compared in this class and never stored,
  ''' since the stored text comes from FaseIntegracaoDescricao.
  ''' </summary>
  Private Enum FaseIntegracao

    PeticaoInicial = 0
    PeticaoIntermediaria = 1

  End Enum

  Protected Function CarregarEnderecoXML(pessoa As Pessoa) As EnderecoCDAe

    ' Picks the first certidão whose highest-numbered Dados entry lists a passive party with the
    ' person's formatted CPF/CNPJ. Only that last entry is searched, never the earlier ones.
    Dim certidao As CertidaoDividaAtiva = Processo.Certidoes.FirstOrDefault(Function(x) x.XML.Dados.OrderBy(Function(y) y.Numero).Last().PartePassiva.FirstOrDefault(Function(y) y.CpfCnpj.CpfCnpj = ConverteCPFCNPJ(pessoa)) IsNot Nothing)
    If certidao Is Nothing Then Return Nothing
    ' Repeats the same lookup on the certidão found, this time to read the matching party's
    ' address.
    Dim enderecoCertidao As EnderecoCDAe = certidao.XML.Dados.OrderBy(Function(x) x.Numero).Last().PartePassiva.FirstOrDefault(Function(x) x.CpfCnpj.CpfCnpj = ConverteCPFCNPJ(pessoa)).Endereco
    If enderecoCertidao Is Nothing Then Return Nothing

    Return enderecoCertidao

  End Function

  Protected Function CarregarDocumentos() As List(Of DocumentoProcesso)

    ' Certidões without a PDF are updated first, so the document load below happens only after
    ' those updates.
    For Each cda As CertidaoDividaAtiva In (From x In Processo.Certidoes
                                            Where x.ArquivoPDF Is Nothing)
      Me.CertidaoDividaAtivaServico.AtualizarCDA(cda.ID, True)
    Next

    ' Loads only documents of the initial petition, certidão and court fee types.
    Return DocumentoProcessoServico.CarregarDocumentosProcesso(Processo.Codigo, New List(Of TipoDocumento) From {
                                                                TipoDocumento.PeticionamentoInicial,
                                                                TipoDocumento.CertidaoDividaAtiva,
                                                                TipoDocumento.GuiaCustasProcessuais
                                                                })

  End Function

  Protected Function CarregarDocumentosPeticaoIntercorrente() As List(Of DocumentoProcesso)

    ' Requires a loaded petition with a DocumentoProcesso, whose sequence narrows the search, and
    ' returns only Acordo documents.
    Return DocumentoProcessoServico.CarregarDocumentosProcessoPelaPeticao(Processo.Codigo, Peticao.Codigo, New List(Of TipoDocumento) From {
                                                                          TipoDocumento.Acordo
                                                                          },
                                                                          Peticao.DocumentoProcesso.Sequencia)
  End Function

  Protected Function CarregarDocumentosVinculadosPeticaoIntercorrente() As List(Of DocumentoProcesso)

    ' Looks up documents by the petition code alone, limited to the ProcessoAdministrativo type.
    Return DocumentoProcessoServico.CarregarDocumentosProcessoPelaPeticao(Peticao.Codigo, New List(Of TipoDocumento) From {
                                                                           TipoDocumento.ProcessoAdministrativo
                                                                           })

  End Function

#Region "Métodos privados"

  Protected Function ConverteCPFCNPJ(pessoa As Pessoa) As String

    ' A number that converts to 0 returns an empty string, so no digits are formatted.
    If pessoa.CPFCNPJ.ToLong() = 0 Then

      Return String.Empty

    Else

      ' NaturezaJuridica "J" gives 14 digits, for example 123 becomes 00000000000123; every other
      ' value gives 11 digits, so 123 becomes 00000000123. The format string already pads, so
      ' PadLeft changes only wider numbers, and it never shortens them.
      If "J".Equals(CStr(pessoa.NaturezaJuridica)) Then
        Return pessoa.CPFCNPJ.ToLong().ToString("00000000000000").PadLeft(14, "0"c)
      Else
        Return pessoa.CPFCNPJ.ToLong().ToString("00000000000").PadLeft(11, "0"c)
      End If

    End If

  End Function

  Private Function VerificarSeProcessoPodeSerPeticionado() As Boolean

    ' A process that was already sent and not rejected is refused. After a rejection the remaining
    ' checks still decide.
    If Not Processo.RejeitadoTJ AndAlso Processo.EnvioInformado Then Return False
    ' A distribution number means the court has already accepted the process.
    If Not String.IsNullOrWhiteSpace(Processo.NumeroDistribuicao) Then Return False
    If AndamentoServico.VerificarSeExisteAndamento(Processo.Codigo, TipoAto.PeticaoInicial) Then Return False
    ' Joined processes recorded with the code "AN" also block the send.
    If ProcessosJuntadosServico.VerificarSeExisteJuntados(Processo.Codigo, "AN") Then Return False

    Return True

  End Function

  Private Sub SalvarStatus(ByVal status As IntegracaoStatus)

    ' The current row supplies the statuses of the other stages, so they are written back
    ' unchanged.
    Dim integracao As SAJIntegracao = ObterIntegracao()

    Select Case Fase
      Case FaseIntegracao.PeticaoInicial
        integracao.StatusPeticaoInicial = status

      Case FaseIntegracao.PeticaoIntermediaria
        ' For intermediate petitions the status passed in may be replaced by Enviado; see
        ' ObterStatusPeticaoIntermediaria.
        integracao.StatusPeticaoIntermediaria = ObterStatusPeticaoIntermediaria(integracao.Codigo, status)
    End Select

    Dim sql As String = String.Empty

    ' Codigo 0 means ObterIntegracao found no row, so a new one is inserted; otherwise the
    ' existing row is updated by its key.
    If integracao.Codigo = 0 Then
      ' Statuses without a value are written as the SQL literal NULL, and the others as their
      ' stored value.
      sql = String.Format("INSERT INTO SAJ_Integracao (cdProcesso, cdStatusPetIni, cdStatusPetInt, cdStatusIntimacao)
                    VALUES ({0},
                            {1},
                            {2},
                            {3})",
                           integracao.Processo.Codigo,
                           If(integracao.StatusPeticaoInicial.HasValue, integracao.StatusPeticaoInicial.Value.GetValue(), "NULL"),
                           If(integracao.StatusPeticaoIntermediaria.HasValue, integracao.StatusPeticaoIntermediaria.Value.GetValue(), "NULL"),
                           If(integracao.StatusIntimacao.HasValue, integracao.StatusIntimacao.Value.GetValue(), "NULL"))
    Else
      sql = String.Format("UPDATE SAJ_Integracao
                    SET cdStatusPetIni = {0},
                        cdStatusPetInt = {1},
                        cdStatusIntimacao = {2}
                    WHERE cdIntegracaoSAJ = {3}",
                           If(integracao.StatusPeticaoInicial.HasValue, integracao.StatusPeticaoInicial.Value.GetValue(), "NULL"),
                           If(integracao.StatusPeticaoIntermediaria.HasValue, integracao.StatusPeticaoIntermediaria.Value.GetValue(), "NULL"),
                           If(integracao.StatusIntimacao.HasValue, integracao.StatusIntimacao.Value.GetValue(), "NULL"),
                           integracao.Codigo)
    End If

    ' A failed write throws, so the caller does not continue as if the status had been saved.
    If Not modSUSQL.supExecutaSQL(sql, 512, modSUSQL.glbDataBaseODBC) Then
      Throw New Exception("Não foi possível atualizar o Status da Integração.")
    End If

  End Sub

  Private Function ObterIntegracao() As SAJIntegracao

    Dim rsIntegracao As VBLibrary.DAORecordset = Nothing

    ' Reads the integration row of the current process; a query failure throws.
    If Not modSUSQL.supConsultaSQL(String.Format("SELECT * FROM SAJ_Integracao WHERE cdProcesso = {0}", Processo.Codigo),
                                   512, modSUSQL.glbDataBaseODBC, rsIntegracao) Then

      Throw New Exception("Não foi possível carregar os dados de Integração do Processo.")

    End If

    ' Starts from an object linked only to the process code, with every status empty and Codigo 0.
    Dim integracao As New SAJIntegracao()

    With integracao
      .Processo = New Processo() With {
          .Codigo = Processo.Codigo
        }

      ' Only a single matching row is read. With none, Codigo stays 0 and SalvarStatus inserts. A
      ' null status column is read as no value.
      If rsIntegracao.RecordCount = 1 Then

        .Codigo = rsIntegracao("cdIntegracaoSAJ").Value
        .StatusPeticaoInicial = If(modSUSQL.supIsNull(rsIntegracao("cdStatusPetIni")), CType(Nothing, IntegracaoStatus?), EnumHelper.GetByValue(Of IntegracaoStatus)(CInt(rsIntegracao("cdStatusPetIni").Value)))
        .StatusPeticaoIntermediaria = If(modSUSQL.supIsNull(rsIntegracao("cdStatusPetInt")), CType(Nothing, IntegracaoStatus?), EnumHelper.GetByValue(Of IntegracaoStatus)(CInt(rsIntegracao("cdStatusPetInt").Value)))
        .StatusIntimacao = If(modSUSQL.supIsNull(rsIntegracao("cdStatusIntimacao")), CType(Nothing, IntegracaoStatus?), EnumHelper.GetByValue(Of IntegracaoStatus)(CInt(rsIntegracao("cdStatusIntimacao").Value)))

      End If

    End With

    Return integracao

  End Function

  Private Function ObterStatusPeticaoIntermediaria(ByVal codigoIntegracao As Long, status As IntegracaoStatus) As IntegracaoStatus

    ' Only for an existing row and a status other than Enviado. With Sucesso, any intermediate
    ' petition of the process whose cdStatus is not 2 matches; with any other status, any petition
    ' with cdStatus 2 matches. The comparisons between the two status values are done inside the
    ' SQL text.
    If codigoIntegracao > 0 AndAlso status <> IntegracaoStatus.Enviado _
      AndAlso modSUSQL.supExisteSQL(String.Format("SELECT TOP 1 1 FROM SAJ_PetIntermediaria
                        WHERE cdProcesso = {0}
                            AND (({1} = {2} AND cdStatus <> 2)
                                OR ({3} <> {4} AND cdStatus = 2))",
                                                  Processo.Codigo,
                                                  status.GetValue(), IntegracaoStatus.Sucesso.GetValue(),
                                                  status.GetValue(), IntegracaoStatus.Sucesso.GetValue()),
                                 512, modSUSQL.glbDataBaseODBC) Then
      ' A match leaves the stage as Enviado. For example, recording Rejeitado while another
      ' petition of the process has cdStatus 2 stores Enviado.
      Return IntegracaoStatus.Enviado

    Else
      Return status

    End If

  End Function

  Private Sub SalvarProcessoAjuizado(ByVal novoAndamento As Andamento, ByVal documentos As IEnumerable(Of DocumentoProcesso))
    ' Removes inconsistencies from earlier attempts for the same process, phase label and document
    ' sequence before the success is recorded.
    InconsistenciaIntegracaoSAJServico.Remover(Processo.Codigo, FaseIntegracaoDescricao, ObterSequenciaDocumento())
    AndamentoServico.Adicionar(novoAndamento)
    Select Case Fase
      Case FaseIntegracao.PeticaoInicial
        ' Initial phase: one occurrence is added for each certidão of the process.
        OcorrenciaCertidaoServico.Adicionar(ListarOcorrenciasCertidoes())
      Case FaseIntegracao.PeticaoIntermediaria
        SAJPeticaoIntermediariaServico.Atualizar(Peticao)
    End Select
    ' Saves the in-memory process changes made in TratarSucesso, such as distribution data, the
    ' rejection flag and the phase.
    ProcessoServico.AtualizarProcessoAjuizado(Processo)
    Dim certidoes As New List(Of CertidaoDividaAtiva)
    ' Runs in either phase whenever the process has a distribution number: each certidão is
    ' reloaded by year and number and marked as filed.
    If Not String.IsNullOrWhiteSpace(Processo.NumeroDistribuicao) Then
      For Each certidao In Processo.Certidoes
        certidoes.Add(Me.CertidaoDividaAtivaServico.ObterPeloAnoENumero(certidao.Ano, certidao.Numero))
      Next
      ProcessoServico.AtualizaSituacaoCertidoes(certidoes, CertidaoDividaAtivaSituacao.Ajuizado)
    End If
    DocumentoProcessoServico.AtualizarDocumentos(documentos)
    ' Written last, so the Sucesso status is saved only after every step above has finished
    ' without throwing.
    SalvarStatus(IntegracaoStatus.Sucesso)

  End Sub

  Private Function ListarOcorrenciasCertidoes() As IEnumerable(Of OcorrenciaCertidao)

    Dim ocorrencias As New List(Of OcorrenciaCertidao)()
    ' One timestamp is used for both dates of every occurrence.
    Dim agora As DateTime = DateTime.Now()

    For Each certidao In Processo.Certidoes
      ' AnoDistribuicao reads DataDistribuicao.Value; in the initial phase TratarSucesso sets it
      ' before this method runs.
      ocorrencias.Add(New OcorrenciaCertidao() With {
                        .Codigo = 3,
                        .DataInclusao = agora,
                        .AnoCertidao = certidao.Ano,
                        .NumeroCertidao = certidao.Numero,
                        .AnoDistribuicao = Processo.DataDistribuicao.Value.Year,
                        .CodigoProcesso = Processo.Codigo,
                        .Data = agora,
                        .NumeroDistribuicao = Processo.NumeroDistribuicao,
                        .Descricao = "Confirmado processo de ajuizamento da Certidão",
                        .Movimento = "M"c
                      })
    Next

    Return ocorrencias

  End Function

  Private Function TratarConsultaProcessoTJDocumento(numeroDistribuicao As String, dataHoraConsulta As DateTime, opcaoConsulta As ConsultarProcessoOpcao, documento As WebServiceTJE.tipoDocumento) As Boolean
    Dim retorno As Boolean = False
    Dim servico As New ConsultaProcessoTJDocumentoServico()
    ' Stores the serialized document with the query time; the option is passed through to the
    ' service.
    If Not servico.Adicionar(
        New ConsultaProcessoTJDocumento() With {.Numero = numeroDistribuicao,
        .Documento = documento.idDocumento,
        .DataUltimaConsulta = dataHoraConsulta,
        .TextoXML = documento.SerializeToXML()
        }, opcaoConsulta) Then
      Throw New Exception("Não foi possível gravar a consulta no banco de dados.")
    End If
    ' Either returns True or throws, never False.
    retorno = True
    Return retorno
  End Function

  Private Function TratarProcessoTJDocumento(numeroDistribuicao As String, documento As WebServiceTJE.tipoDocumento) As Boolean
    Dim retorno As Boolean = False
    Dim servicoTJ As New ProcessoTJDocumentoServico()
    ' Saves a top-level document without a parent; the dataHora format and the
    ' NUMERO_FOLHA_VIRTUAL parameter follow the same rules as in the single-document mode.
    If Not servicoTJ.Adicionar(New ProcessoTJDocumento() With {
                           .Numero = numeroDistribuicao,
                           .Documento = documento.idDocumento,
                           .NivelSigilo = documento.nivelSigilo,
                           .TipoDocumentoLocal = documento.tipoDocumentoLocal,
                           .Descricao = documento.descricao,
                           .TipoDocumento = documento.tipoDocumento1,
                           .DataHora = Date.ParseExact(documento.dataHora, "yyyyMMddHHmmss", CultureInfo.InvariantCulture()),
                           .Pagina = CInt(documento.outroParametro.Where(Function(x) x.nome.Equals("NUMERO_FOLHA_VIRTUAL")).FirstOrDefault().valor),
                           .Conteudo = documento.conteudo
                           }) Then
      Throw New Exception("Não foi possível gravar o documento no banco de dados.")
    End If
    ' The result is the parameter step's result, which is True unless it throws.
    retorno = TratarProcessoTJDocumentoParametro(documento)
    Return retorno
  End Function

  Private Function TratarProcessoTJDocumentoParametro(documento As WebServiceTJE.tipoDocumento) As Boolean
    Dim servicoTJ As New ProcessoTJDocumentoParametroServico()
    ' Saves every outroParametro of the document under its idDocumento, the page parameter
    ' included.
    For Each param As WebServiceTJE.tipoParametro In documento.outroParametro
      If Not servicoTJ.Adicionar(New ProcessoTJDocumentoParametro() With {
                           .Documento = documento.idDocumento,
                           .Nome = param.nome,
                           .Conteudo = param.valor
                           }) Then
        Throw New Exception("Não foi possível gravar parâmetros do documento no banco de dados.")
      End If
    Next
    Return True
  End Function

  Private Function TratarProcessoTJDocumentoVinculado(numeroDistribuicao As String, documento As WebServiceTJE.tipoDocumento) As Boolean
    ' Returns False when there is no nested linked document, so nothing is saved.
    If VB6.IsNothing6(documento.documentoVinculado) Then
      Return False
    End If
    Dim retorno As Boolean = False
    Dim servicoTJ As New ProcessoTJDocumentoServico()
    For Each r As WebServiceTJE.tipoDocumento In documento.documentoVinculado
      ' Each nested document is saved with its own idDocumentoVinculado as the parent and with no
      ' content, then its parameters are saved.
      If Not servicoTJ.Adicionar(New ProcessoTJDocumento() With {
                                .Numero = numeroDistribuicao,
                                .Documento = r.idDocumento,
                                .NivelSigilo = r.nivelSigilo,
                                .TipoDocumentoLocal = r.tipoDocumentoLocal,
                                .Descricao = r.descricao,
                                .TipoDocumento = r.tipoDocumento1,
                                .DataHora = Date.ParseExact(r.dataHora, "yyyyMMddHHmmss", CultureInfo.InvariantCulture()),
                                .DocumentoPai = r.idDocumentoVinculado,
                                .Pagina = CInt(r.outroParametro.Where(Function(x) x.nome.Equals("NUMERO_FOLHA_VIRTUAL")).FirstOrDefault().valor)
                                }) Then
        Throw New Exception("Não foi possível gravar o documento vinculado no banco de dados.")
      End If
      TratarProcessoTJDocumentoParametro(r)
    Next
    retorno = True
    Return retorno
  End Function

  Private Function TratarProcessoTJDocumentoVinculadoFromAny(numeroDistribuicao As String, documento As WebServiceTJE.tipoDocumento) As Boolean
    If VB6.IsNothing6(documento.Any) Then
      Return False
    End If
    Dim retorno As Boolean = False
    Dim servicoTJ As New ProcessoTJDocumentoServico()
    ' Only an Any element named documentoVinculado is saved; for any other name the result stays
    ' False.
    If documento.Any.Name.Equals("documentoVinculado") Then
      If Not servicoTJ.Adicionar(
      New ProcessoTJDocumento() With {
         .Numero = numeroDistribuicao,
         .Documento = documento.Any.Attributes("idDocumento").Value,
         .NivelSigilo = documento.Any.Attributes("nivelSigilo").Value,
         .TipoDocumentoLocal = documento.Any.Attributes("tipoDocumentoLocal").Value,
         .Descricao = documento.Any.Attributes("descricao").Value,
         .TipoDocumento = documento.Any.Attributes("tipoDocumento").Value,
         .DataHora = Date.ParseExact(documento.Any.Attributes("dataHora").Value, "yyyyMMddHHmmss", CultureInfo.InvariantCulture()),
         .DocumentoPai = documento.Any.Attributes("idDocumentoVinculado").Value,
         .Pagina = CInt(AnyParametro(documento.Any).Where(Function(x As WebServiceTJE.tipoParametro) x.nome = "NUMERO_FOLHA_VIRTUAL").FirstOrDefault.valor)
                                   }
                            ) Then
        Throw New Exception("Não foi possível gravar o documento vinculado no banco de dados.")
      End If
      ' Parameters are read from the same Any element and stored under its idDocumento attribute.
      retorno = TratarProcessoTJDocumentoVinculadoParametroFromAny(documento)
    End If
    Return retorno
  End Function

  Private Function TratarProcessoTJDocumentoVinculadoParametroFromAny(documento As WebServiceTJE.tipoDocumento) As Boolean
    If VB6.IsNothing6(documento.Any) Then
      Return False
    End If
    Dim retorno As Boolean = False
    Dim servicoTJ As New ProcessoTJDocumentoParametroServico()
    ' Parameters come from the outroParametro children of the Any element, parsed by AnyParametro.
    For Each param As WebServiceTJE.tipoParametro In AnyParametro(documento.Any)
      If Not servicoTJ.Adicionar(New ProcessoTJDocumentoParametro() With {
                           .Documento = documento.Any.Attributes("idDocumento").Value,
                           .Nome = param.nome,
                           .Conteudo = param.valor
                           }) Then
        Throw New Exception("Não foi possível gravar parâmetros do documento vinculado no banco de dados.")
      End If
    Next
    retorno = True
    Return retorno
  End Function

  Private Function AnyParametro(elementoAny As XmlElement) As IEnumerable(Of WebServiceTJE.tipoParametro)
    Dim retorno As New List(Of WebServiceTJE.tipoParametro)()
    ' InnerXml may hold several sibling elements, so it is wrapped in a single parametros root to
    ' parse as one document.
    Dim docXElement As XDocument = XDocument.Parse("<parametros>" + elementoAny.InnerXml.ToString() + "</parametros>")
    ' Matches by local name only, so outroParametro elements in any namespace are kept.
    Dim outrosParametros() As XElement = docXElement.Root.Elements().Where(Function(x As XElement) x.Name.LocalName = "outroParametro").ToArray()

    For Each outroParametro As XElement In outrosParametros
      Dim trio As New WebServiceTJE.tipoParametro()
      ' Only the nome and valor attributes are read; any others are ignored.
      For Each atributo As XAttribute In outroParametro.Attributes().Where(Function(x) x.Name = "nome" OrElse x.Name = "valor")
        If atributo.Name = "nome" Then
          trio.nome = atributo.Value.ToString()
        End If
        If atributo.Name = "valor" Then
          trio.valor = atributo.Value.ToString()
        End If
      Next
      ' A parameter is kept only when IsNothing6 is false for both nome and valor. For example, an
      ' outroParametro with nome NUMERO_FOLHA_VIRTUAL and valor 12 gives one entry, while one
      ' without valor is dropped.
      If Not VB6.IsNothing6(trio.nome) And Not VB6.IsNothing6(trio.valor) Then
        retorno.Add(trio)
      End If
      trio = Nothing
    Next outroParametro

    Return retorno
  End Function

  Private Function AnyConteudo(elementoAny As XmlElement) As Byte()
    If elementoAny.HasChildNodes Then
      For Each pd As Object In elementoAny.ChildNodes
        ' The children are late-bound Object values. The first one named conteudo wins, and its
        ' first child's text is read as base64.
        If pd.Name.Equals("conteudo") Then
          Return System.Convert.FromBase64String(pd.FirstChild.Data)
        End If
      Next
    End If
    ' With no children, or with no conteudo child, the content is Nothing.
    Return Nothing
  End Function

#End Region

End Class
End Namespace
