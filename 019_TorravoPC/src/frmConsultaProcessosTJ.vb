' Lets the user queue court cases and then query one of them against the court integration. Cases
' can come from a typed distribution number, a range of internal case codes, or a hand-built list.
' The case's header data, movement history and stored documents are shown in three virtual grids.
' Each grid's Fetch handler reads grid row N from element N-1 of _Processos, _DadosGerais or
' _Documentos, so every change to those arrays is followed by a helper that resets the grid's row
' count. Querying a case runs BuscaProcessoTJ, which refreshes the stored record, lists its
' documents and rebuilds the detail rows from the stored XML through IncluiDadoGeral.
' _NrDistribuicao and _DtReferencia identify the case on display and must be set before the detail
' rows are built, because linked-document lookups and document viewing read them.
Imports System.Xml.Linq
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6VariantMethods
Imports VBLibrary.VB6FileMethods
Imports VisualBasic6_Support
Imports LannoLia
Imports LannoLia.modTALMERIA
Imports IXRORA.Controlador
Imports IXRORA.Negocio
Imports TORRAVO.Utils
Public Class frmConsultaProcessosTJ
    ''' <summary>
    ''' One queued case: the unpunctuated 20-character distribution number, and the reference date
    ''' as text, already moved one day back by IncluiProcesso.
    ''' </summary>
    Private Structure typConsultaProcesso
        Public NrDistribuicao As String
        Public DtReferencia As String
    End Structure
    ''' <summary>
    ''' One row of the details grid. dsTermo is the label column and dsConteudo the value column. A
    ''' dsTermo of "Doc(s) vinculado(s)" marks a row whose value is a ';'-separated list of document
    ''' numbers, which a click on column 1 opens.
    ''' </summary>
    Private Structure typDadoGeral
        Public inOrdem As Short
        Public dsTermo As String
        Public dsConteudo As String
        Public inJunta As Boolean
    End Structure

    ''' <summary>
    ''' Queue grid backing array; grid row N reads element N-1, and a Nothing array stands for an
    ''' empty queue.
    ''' </summary>
    Dim _Processos() As typConsultaProcesso
    ''' <summary>
    ''' Details grid backing array, rebuilt from scratch for each queried case and read by row N-1
    ''' in the Fetch, tooltip and click handlers.
    ''' </summary>
    Dim _DadosGerais() As typDadoGeral
    ''' <summary>
    ''' Documents grid backing array, filled one stored document at a time by IncluiDocumento and
    ''' emptied by RemoveDocumentos before each query.
    ''' </summary>
    Dim _Documentos() As Global.IXRORA.Dominio.ProcessoTJDocumento
    Dim _processoControlador As IProcessoControlador
    Dim _integracaoControlador As IntegracaoTgalnovioControlador
    Dim _consultaProcessoTJDadosBasicoServico As IConsultaProcessoTJDadoBasicoServico
    Dim _processoTJDocumentoServico As IProcessoTJDocumentoServico
    Dim _competencaTJEServico As ITJECompetenciaSevico
    Dim _tipoAcaoServico As ITipoAcaoServico
    Dim _fileName As String
    ''' <summary>
    ''' Rows of the list tab, indexed by grid row rather than row minus one. Element 0 is left
    ''' Nothing and UBound matches trgRelacao.Rows. A row not yet validated holds Nothing.
    ''' </summary>
    Dim _dtoProcessos() As Global.IXRORA.Controlador.DTOProcesso
    ''' <summary>
    ''' Number of the case currently shown in the details and documents grids. The column-2 click on
    ''' trgProcessos sets it before the query, and BuscaProcessoTJ sets it again after a successful
    ''' build. Removing a case or clearing the form resets it.
    ''' </summary>
    Dim _NrDistribuicao As String
    Dim _DtReferencia As Date

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    ''' <summary>
    ''' Created on first read when nothing was assigned, so another implementation can be supplied
    ''' through the setter before first use. The five properties below follow the same lazy pattern
    ''' for their services.
    ''' </summary>
    Private Property ProcessoControlador() As IProcessoControlador
        Get
            If IsNothing6(_processoControlador) Then
                _processoControlador = New Global.IXRORA.Controlador.ProcessoControlador
            End If
            Return _processoControlador
        End Get
        Set(ByVal value As IProcessoControlador)
            _processoControlador = value
        End Set
    End Property

    Private Property TgalnovioControlador() As IntegracaoTgalnovioControlador
        Get
            If IsNothing6(_integracaoControlador) Then
                _integracaoControlador = New Global.IXRORA.Controlador.IntegracaoTgalnovioControlador
            End If
            Return _integracaoControlador
        End Get
        Set(ByVal value As IntegracaoTgalnovioControlador)
            _integracaoControlador = value
        End Set
    End Property

    Private Property ServicoConsultaProcessoTJDadosBasico() As ConsultaProcessoTJDadoBasicoServico
        Get
            If IsNothing6(_consultaProcessoTJDadosBasicoServico) Then
                _consultaProcessoTJDadosBasicoServico = New Global.IXRORA.Negocio.ConsultaProcessoTJDadoBasicoServico
            End If
            Return _consultaProcessoTJDadosBasicoServico
        End Get
        Set(ByVal value As ConsultaProcessoTJDadoBasicoServico)
            _consultaProcessoTJDadosBasicoServico = value
        End Set
    End Property

    Private Property ServicoProcessoTJDocumento() As ProcessoTJDocumentoServico
        Get
            If IsNothing6(_processoTJDocumentoServico) Then
                _processoTJDocumentoServico = New Global.IXRORA.Negocio.ProcessoTJDocumentoServico
            End If
            Return _processoTJDocumentoServico
        End Get
        Set(ByVal value As ProcessoTJDocumentoServico)
            _processoTJDocumentoServico = value
        End Set
    End Property

    Private Property ServicoTJECompetencia() As TJECompetenciaServico
        Get
            If IsNothing6(_competencaTJEServico) Then
                _competencaTJEServico = New Global.IXRORA.Negocio.TJECompetenciaServico
            End If
            Return _competencaTJEServico
        End Get
        Set(ByVal value As TJECompetenciaServico)
            _competencaTJEServico = value
        End Set
    End Property

    Private Property ServicoTipoAcao() As TipoAcaoServico
        Get
            If IsNothing6(_tipoAcaoServico) Then
                _tipoAcaoServico = New Global.IXRORA.Negocio.TipoAcaoServico
            End If
            Return _tipoAcaoServico
        End Get
        Set(ByVal value As TipoAcaoServico)
            _tipoAcaoServico = value
        End Set
    End Property

    ''' <summary>
    ''' Resets every input tab and all three grids. The row counts drop to zero after the arrays are
    ''' erased, so the Fetch handlers are never asked for rows that no longer exist.
    ''' </summary>
    Private Sub LimpaForm()
        LimpaDigitacao()
        LimpaFaixa()
        LimpaRelacao()
        Erase _Processos
        Erase _DadosGerais
        Erase _Documentos
        _NrDistribuicao = String.Empty
        _DtReferencia = Date.MinValue
        trgProcessos.Rows = 0
        trgDadosGerais.Rows = 0
        trgDocumentos.Rows = 0
    End Sub
    ''' <summary>
    ''' Empties the five parts of the typed distribution number and the optional reference date.
    ''' </summary>
    Private Sub LimpaDigitacao()
        mskNumeroVerificador.Text = String.Empty
        mskAno.Text = String.Empty
        mskSegmento.Text = String.Empty
        mskEF.Text = String.Empty
        mskUnidadeOrigemProcesso.Text = String.Empty
        mskDtReferencia.Text = String.Empty
    End Sub
    ''' <summary>
    ''' Clears the range tab, including the area and action-type labels that the two Leave handlers
    ''' fill.
    ''' </summary>
    Private Sub LimpaFaixa()
        lblAreafim.Caption = ""
        lblAreaIni.Caption = ""
        lblTipoFim.Caption = ""
        lblTipoIni.Caption = ""
        mskcdProcessoFinal.Text = ""
        mskCdProcessoIni.Text = ""
    End Sub
    ''' <summary>
    ''' Rebuilds the list tab with one blank row. ReDim to zero leaves only the unused slot 0, and
    ''' IncluiNovaLinhaRelacao then adds slot 1. ValidaPreenchimento's UBound check therefore passes
    ''' with a blank row, which IncluiProcesso later skips as Nothing.
    ''' </summary>
    Private Sub LimpaRelacao()
        ReDim _dtoProcessos(0)
        _dtoProcessos(0) = Nothing
        trgRelacao.Rows = 0
        IncluiNovaLinhaRelacao()
    End Sub
    ''' <summary>
    ''' Left-pads a masked field's text to exactly inTamanho characters: it prefixes inTamanho fill
    ''' characters and keeps the rightmost inTamanho. With inTamanho 4, "21" becomes "000021" and
    ''' then "0021", while "12345" keeps only "2345". If reading or padding throws, the raw text is
    ''' returned unpadded.
    ''' </summary>
    Private Function CompletaAEsquerda(ByVal outSender As Object, ByVal inTamanho As Short, _
                                       Optional ByVal inCaracter As Char = "0"c) As String
        Try
            If Not supCampoPreenchido(outSender) Then
                Return False
            End If
            Return Right6(New String(inCaracter, inTamanho) & DirectCast(outSender, PrilaLio.BravoVex).Text, inTamanho)
        Catch ex As Exception
            Return DirectCast(outSender, PrilaLio.BravoVex).Text
        End Try
    End Function
    ''' <summary>
    ''' Checks only the tab currently selected, matched by its control name. The typed tab needs all
    ''' five number parts but not the date. The range tab needs both codes, with the start not above
    ''' the end. The list tab needs the array to exist with at least one slot beyond the unused
    ''' element 0.
    ''' </summary>
    Private Function ValidaPreenchimento() As Boolean
        Select Case tabArgumentos.SelectedTab.Name
            Case "tabArgumengtos_Digitacao"
                If Not supCampoPreenchido(mskNumeroVerificador) Then
                    Return False
                End If
                If Not supCampoPreenchido(mskAno) Then
                    Return False
                End If
                If Not supCampoPreenchido(mskSegmento) Then
                    Return False
                End If
                If Not supCampoPreenchido(mskEF) Then
                    Return False
                End If
                If Not supCampoPreenchido(mskUnidadeOrigemProcesso) Then
                    Return False
                End If
            Case "tabArgumengtos_Faixa"
                If Not supCampoPreenchido(mskCdProcessoIni) Then
                    Return False
                End If
                If Not supCampoPreenchido(mskcdProcessoFinal) Then
                    Return False
                End If
                ' Compares as integers, so a start of "9" and an end of "10" is accepted even
                ' though the text "9" sorts after "10".
                If CInt(mskCdProcessoIni.Text) > CInt(mskcdProcessoFinal.Text) Then
                    supSMsgBox("Código do Processo Inicial maior que Código do Processo Final.", vbExclamation)
                    Return False
                End If
            Case "tabArgumengtos_Relacao"
                If IsNothing6(_dtoProcessos) Then
                    Return False
                End If
                ' A UBound below 1 means only the placeholder slot 0 is present and there is no
                ' grid row at all.
                If UBound6(_dtoProcessos, 1) < 1 Then
                    Return False
                End If
        End Select
        Return True
    End Function
    ''' <summary>
    ''' Joins the padded parts into the unpunctuated 20-character number (9 + 4 + 1 + 2 + 4). For
    ''' example, verifier "1234567", year "2020", segment "8", EF "19" and origin unit "1" give
    ''' "001234567" &amp; "2020" &amp; "8" &amp; "19" &amp; "0001" = "00123456720208190001".
    ''' cmdIncluir runs ValidaPreenchimento first, and that demands each of these fields.
    ''' </summary>
    Private Function NumeroDistribuicao() As String
        Return _
            CompletaAEsquerda(mskNumeroVerificador, 9, "0"c) & _
            CompletaAEsquerda(mskAno, 4, "0"c) & _
            CompletaAEsquerda(mskSegmento, 1, "0"c) & _
            CompletaAEsquerda(mskEF, 2, "0"c) & _
            CompletaAEsquerda(mskUnidadeOrigemProcesso, 4, "0"c)
    End Function
    ''' <summary>
    ''' Punctuates a 20-character number as 7-2-4-1-2-4; any other length is returned unchanged.
    ''' "00123456720208190001" becomes "0012345-67.2020.8.19.0001". The nine typed verifier digits
    ''' are split 7 + 2 here, so the last two become the second group.
    ''' </summary>
    Private Function NumeroDistribuicao(ByVal inNroDistribuicao As String) As String
        If inNroDistribuicao.Length = 20 Then
            Return String.Format("{0}-{1}.{2}.{3}.{4}.{5}", _
                                 inNroDistribuicao.Substring(0, 7), _
                                 inNroDistribuicao.Substring(7, 2), _
                                 inNroDistribuicao.Substring(9, 4), _
                                 inNroDistribuicao.Substring(13, 1), _
                                 inNroDistribuicao.Substring(14, 2), _
                                 inNroDistribuicao.Substring(16, 4))
        End If
        Return inNroDistribuicao
    End Function
    ''' <summary>
    ''' Queues a case only after the distribution number is found in the local case table. A number
    ''' already in the queue is refused with a message. The date stored is one day before the typed
    ''' reference date, or one day before the case's distribution date when none was typed. That
    ''' text is later converted with CDate by the column-2 click, so it has to stay parseable in the
    ''' current culture.
    ''' </summary>
    Private Function IncluiProcesso(ByVal inNroDistribuicao As String, ByVal inDtReferencia As String) As Boolean
        Dim oProcesso As Global.IXRORA.Controlador.DTOProcesso = ProcessoControlador.ObterPeloNumeroDeDistribuicao(inNroDistribuicao)


        If IsNothing6(oProcesso) Then
            supSMsgBox("Processo não foi localizado na base de dados.", vbExclamation)
            Return False
        End If

        ' The first entry creates a one-slot array. Later entries are checked for an exact
        ' duplicate, then the array grows by one and the new last slot is filled.
        If IsNothing6(_Processos) Then
            ReDim _Processos(0)
        Else
            If _Processos.Where(Function(x) x.NrDistribuicao = inNroDistribuicao).Count > 0 Then
                supSMsgBox("Processo já se encontra na lista.", vbExclamation)
                Return False
            End If
            ReDim Preserve _Processos(UBound6(_Processos, 1) + 1)
        End If

        _Processos(UBound6(_Processos, 1)).NrDistribuicao = inNroDistribuicao
        ' Convert.ToDateTime parses with the current culture, so both the typed text and the
        ' dd/MM/yyyy fallback must suit it. The resulting Date is implicitly turned back into text
        ' for the String field.
        _Processos(UBound6(_Processos, 1)).DtReferencia = DateAdd(Microsoft.VisualBasic.DateInterval.Day, -1, Convert.ToDateTime(If(inDtReferencia.Length = 0, _
                                                                                                                    Format6(oProcesso.DataDistribuicao, "DD/MM/YYYY", 0, 0), _
                                                                                                                    inDtReferencia)))
        ' Resizes the queue grid to the new array length so the added row is fetched.
        IncluiProcesso()
        Return True
    End Function
    ''' <summary>
    ''' Rebuilds the details grid from the court response already stored for this number, without
    ''' calling the court. The stored XML is deserialized as a whole. The header, its extra
    ''' parameters and the poles are then each round-tripped through XML into their concrete
    ''' generated types. Rows are appended in a fixed order: number, query summary, optional court,
    ''' address placeholders, action, competence, subject, class, parties, lawyers, debt
    ''' certificates, location, and finally the movement history.
    ''' </summary>
    Private Function IncluiDadoGeral(ByVal inNroDistribuicao As String) As Boolean
        Dim oProcessoTJE As Global.IXRORA.Dominio.ConsultaProcessoTJDadoBasico = ServicoConsultaProcessoTJDadosBasico.Obter(inNroDistribuicao)
        If IsNothing6(oProcessoTJE) Then
            supSMsgBox("Processo não foi localizado na base de dados.", vbExclamation)
            Return False
        End If
        Dim oProcessoJudicial As WebServiceTJE.tipoProcessoJudicial = oProcessoTJE.TextoXML.DeserializeXml(Of WebServiceTJE.tipoProcessoJudicial)()
        If IsNothing6(oProcessoJudicial) Then
            supSMsgBox("Sistema não foi capaz de deserializar o retorno do TJ.", vbExclamation)
            Return False
        End If
        Dim oCabecalho As WebServiceTJE.tipoCabecalhoProcesso = oProcessoJudicial.dadosBasicos.SerializeToXML().DeserializeXml(Of WebServiceTJE.tipoCabecalhoProcesso)()
        If IsNothing6(oCabecalho) Then
            supSMsgBox("Sistema não foi capaz de interpretar o cabeçalho do processo judicial.", vbExclamation)
            Return False
        End If
        ' oParametros may be Nothing; BuscaOutrosParametros and Certidoes both treat that as
        ' having no parameters.
        Dim oParametros As WebServiceTJE.tipoParametro() = oCabecalho.outroParametro.SerializeToXML().DeserializeXml(Of WebServiceTJE.tipoParametro())()
        ' ReDim without Preserve discards any rows left from a previously shown case before the
        ' first row is written.
        ReDim _DadosGerais(0)

        _DadosGerais(UBound6(_DadosGerais, 1)).inOrdem = UBound6(_DadosGerais, 1) + 1
        _DadosGerais(UBound6(_DadosGerais, 1)).dsTermo = "Número de Distribuição"
        _DadosGerais(UBound6(_DadosGerais, 1)).dsConteudo = NumeroDistribuicao(oProcessoTJE.Numero)

        ' The INSTANCIA parameter becomes readable text. "1" and "2" get fixed wording, a missing
        ' value shows "S/Info", and any other value such as "3" reads "3 instância".
        Dim inInstancia As String = BuscaOutrosParametros(oParametros, "INSTANCIA")
        Select Case inInstancia
            Case "1"
                inInstancia = "Primeira instância"
            Case "2"
                inInstancia = "Segunda instância"
            Case ""
                inInstancia = "S/Info"
            Case Else
                inInstancia = String.Format("{0} instância", inInstancia)
        End Select

        ReDim Preserve _DadosGerais(UBound6(_DadosGerais, 1) + 1)
        _DadosGerais(UBound6(_DadosGerais, 1)).inOrdem = UBound6(_DadosGerais, 1) + 1
        _DadosGerais(UBound6(_DadosGerais, 1)).dsTermo = "Consulta"
        ' dataAjuizamento must be exactly yyyyMMddHHmmss or ParseExact throws. That exception
        ' propagates to BuscaProcessoTJ, which clears both grids and shows the message.
        _DadosGerais(UBound6(_DadosGerais, 1)).dsConteudo = _
            String.Format("TJ/RJ - {0} - {1} - Distribuído em {2}", _
                          Format6(oProcessoTJE.DataUltimaConsulta, "dd/MM/yyyy HH:mm:ss", 0, 0), _
                          inInstancia, Format6(Date.ParseExact(oCabecalho.dataAjuizamento, "yyyyMMddHHmmss", System.Globalization.CultureInfo.InvariantCulture), "dd/MM/yyyy", 0, 0))

        ' The forum row is added only when the lookup by the header's locality code finds a forum.
        ' Its label is the forum name and its value the judging body's code and name.
        Dim StrForoSAJ As New SAJ_ForoBLL
        Dim lngTemForo As Boolean = False
        '* LocalizaForo da Serventia
        '* ==========================
        StrForoSAJ.subCarregaForo(oCabecalho.codigoLocalidade, "")
        If StrForoSAJ.funExisteForo(lngTemForo) Then
            ReDim Preserve _DadosGerais(UBound6(_DadosGerais, 1) + 1)
            _DadosGerais(UBound6(_DadosGerais, 1)).inOrdem = UBound6(_DadosGerais, 1)
            _DadosGerais(UBound6(_DadosGerais, 1)).dsTermo = StrForoSAJ.nmForoSAJ
            _DadosGerais(UBound6(_DadosGerais, 1)).dsConteudo = _
                String.Format("{0} - {1}", oCabecalho.orgaoJulgador.codigoOrgao, oCabecalho.orgaoJulgador.nomeOrgao)
        End If

        ' The address, district and city rows are always appended, with empty values.
        ReDim Preserve _DadosGerais(UBound6(_DadosGerais, 1) + 1)
        _DadosGerais(UBound6(_DadosGerais, 1)).inOrdem = UBound6(_DadosGerais, 1)
        _DadosGerais(UBound6(_DadosGerais, 1)).dsTermo = "Endereço"
        _DadosGerais(UBound6(_DadosGerais, 1)).dsConteudo = ""

        ReDim Preserve _DadosGerais(UBound6(_DadosGerais, 1) + 1)
        _DadosGerais(UBound6(_DadosGerais, 1)).inOrdem = UBound6(_DadosGerais, 1)
        _DadosGerais(UBound6(_DadosGerais, 1)).dsTermo = "Bairro"
        _DadosGerais(UBound6(_DadosGerais, 1)).dsConteudo = ""

        ReDim Preserve _DadosGerais(UBound6(_DadosGerais, 1) + 1)
        _DadosGerais(UBound6(_DadosGerais, 1)).inOrdem = UBound6(_DadosGerais, 1)
        _DadosGerais(UBound6(_DadosGerais, 1)).dsTermo = "Cidade"
        _DadosGerais(UBound6(_DadosGerais, 1)).dsConteudo = ""

        ReDim Preserve _DadosGerais(UBound6(_DadosGerais, 1) + 1)
        _DadosGerais(UBound6(_DadosGerais, 1)).inOrdem = UBound6(_DadosGerais, 1)
        _DadosGerais(UBound6(_DadosGerais, 1)).dsTermo = "Ação"
        _DadosGerais(UBound6(_DadosGerais, 1)).dsConteudo = BuscaOutrosParametros(oParametros, "DESC_ASSUNTO")

        ' The competence row shows a blank value when the code from the header is not found.
        Dim oCompetencia = ServicoTJECompetencia.Obter(oCabecalho.competencia)

        ReDim Preserve _DadosGerais(UBound6(_DadosGerais, 1) + 1)
        _DadosGerais(UBound6(_DadosGerais, 1)).inOrdem = UBound6(_DadosGerais, 1)
        _DadosGerais(UBound6(_DadosGerais, 1)).dsTermo = "Competência"
        _DadosGerais(UBound6(_DadosGerais, 1)).dsConteudo = If(IsNothing6(oCompetencia), "", oCompetencia.Nome)

        ' Uses the first subject flagged principal. If building its text throws, the fallback
        ' keeps the row and takes the description from the DESC_ASSUNTO parameter. In that
        ' fallback the item's ToString is used only when some principal subject exists.
        With oCabecalho.assunto.Where(Function(x) x.principal).FirstOrDefault
            ReDim Preserve _DadosGerais(UBound6(_DadosGerais, 1) + 1)
            _DadosGerais(UBound6(_DadosGerais, 1)).inOrdem = UBound6(_DadosGerais, 1)
            _DadosGerais(UBound6(_DadosGerais, 1)).dsTermo = "Assunto"
            Try
                _DadosGerais(UBound6(_DadosGerais, 1)).dsConteudo = String.Format("{0} - {1}", .Item.codigoAssunto, If(IsNothing6(.Item.descricao), "", .Item.descricao))
            Catch ex As Exception
                _DadosGerais(UBound6(_DadosGerais, 1)).dsConteudo = String.Format("{0} - {1}", If(oCabecalho.assunto.Any(Function(x) x.principal), .Item.ToString(), ""), BuscaOutrosParametros(oParametros, "DESC_ASSUNTO"))
            End Try
        End With

        ReDim Preserve _DadosGerais(UBound6(_DadosGerais, 1) + 1)
        _DadosGerais(UBound6(_DadosGerais, 1)).inOrdem = UBound6(_DadosGerais, 1)
        _DadosGerais(UBound6(_DadosGerais, 1)).dsTermo = "Classe"
        _DadosGerais(UBound6(_DadosGerais, 1)).dsConteudo = String.Format("{0} - {1}", oCabecalho.classeProcessual, BuscaOutrosParametros(oParametros, "DESC_CLASSE"))

        ' Poles are materialized the same way as the header. If that fails, the build stops with a
        ' message and returns False, and the rows appended so far remain in the array.
        Dim oPolo As WebServiceTJE.tipoPoloProcessual() = oCabecalho.polo.SerializeToXML().DeserializeXml(Of WebServiceTJE.tipoPoloProcessual())()
        If IsNothing6(oPolo) Then
            supSMsgBox("Sistema não foi capaz de identificar os polos do processo.", vbExclamation)
            Return False
        End If

        ' The claimant is the first party of the first active (AT) pole, read as a person for its
        ' name.
        With CType(oPolo.Where(Function(x) x.polo = WebServiceTJE.modalidadePoloProcessual.AT).FirstOrDefault.parte.FirstOrDefault.Item, WebServiceTJE.tipoPessoa)
            ReDim Preserve _DadosGerais(UBound6(_DadosGerais, 1) + 1)
            _DadosGerais(UBound6(_DadosGerais, 1)).inOrdem = UBound6(_DadosGerais, 1)
            _DadosGerais(UBound6(_DadosGerais, 1)).dsTermo = "Exequente"
            _DadosGerais(UBound6(_DadosGerais, 1)).dsConteudo = String.Format("{0}", .nome)
        End With

        ' The defendant row starts empty and is filled by the loop below.
        ReDim Preserve _DadosGerais(UBound6(_DadosGerais, 1) + 1)
        _DadosGerais(UBound6(_DadosGerais, 1)).inOrdem = UBound6(_DadosGerais, 1)
        _DadosGerais(UBound6(_DadosGerais, 1)).dsTermo = "Executado"
        _DadosGerais(UBound6(_DadosGerais, 1)).dsConteudo = ""

        ' Walks the passive (PA) poles and their CP parties. The first name found fills the row;
        ' the next one appends " e outro(s)..." instead and stops both loops. Names A and B give
        ' "A e outro(s)...", while a single name C gives just "C".
        For Each oPoloPassivo In oPolo.Where(Function(x) x.polo = WebServiceTJE.modalidadePoloProcessual.PA).ToArray
            Dim bolAcharRepresentadoPassivo As Boolean = False
            For Each oItem In oPoloPassivo.parte.Where(Function(x) x.relacionamentoProcessual = WebServiceTJE.modalidadeRelacionamentoProcessual.CP).ToArray
                If Not String.IsNullOrWhiteSpace(_DadosGerais(UBound6(_DadosGerais, 1)).dsConteudo) Then
                    bolAcharRepresentadoPassivo = True
                    _DadosGerais(UBound6(_DadosGerais, 1)).dsConteudo += " e outro(s)..."
                    Exit For
                End If
                _DadosGerais(UBound6(_DadosGerais, 1)).dsConteudo = oItem.Item.nome
            Next
            If bolAcharRepresentadoPassivo Then Exit For
        Next

        ' Gathers every lawyer of every CP party on every passive pole, in pole and party order.
        Dim colRepresentanteProcessual As New List(Of WebServiceTJE.tipoRepresentanteProcessual)
        For Each oItem In oPolo.Where(Function(x) x.polo = WebServiceTJE.modalidadePoloProcessual.PA).ToArray
            For Each oPart In oItem.parte.Where(Function(y) y.relacionamentoProcessual = WebServiceTJE.modalidadeRelacionamentoProcessual.CP).ToArray
                If Not IsNothing6(oPart.advogado) Then
                    For Each oAdv In oPart.advogado
                        colRepresentanteProcessual.Add(oAdv)
                    Next
                End If
            Next
        Next
        ' The first lawyer fills the "Advogado(s)" row, and each further lawyer gets its own row
        ' with a blank label so it lines up beneath. Each value reads "inscription - name".
        If colRepresentanteProcessual.Count > 0 Then
            ReDim Preserve _DadosGerais(UBound6(_DadosGerais, 1) + 1)
            _DadosGerais(UBound6(_DadosGerais, 1)).inOrdem = UBound6(_DadosGerais, 1)
            _DadosGerais(UBound6(_DadosGerais, 1)).dsTermo = "Advogado(s)"
            For Each oAdv In colRepresentanteProcessual
                With oAdv
                    If .Equals(colRepresentanteProcessual.FirstOrDefault) Then
                        _DadosGerais(UBound6(_DadosGerais, 1)).dsConteudo = String.Format("{0} - {1}", .inscricao, .nome)
                    Else
                        ReDim Preserve _DadosGerais(UBound6(_DadosGerais, 1) + 1)
                        _DadosGerais(UBound6(_DadosGerais, 1)).inOrdem = UBound6(_DadosGerais, 1)
                        _DadosGerais(UBound6(_DadosGerais, 1)).dsTermo = ""
                        _DadosGerais(UBound6(_DadosGerais, 1)).dsConteudo = String.Format("{0} - {1}", .inscricao, .nome)
                    End If

                End With
            Next
        End If

        ' Debt certificates come from the parameters in the two forms that Certidoes reads; no row
        ' is added when none are found.
        Dim colCertidoes As List(Of Global.IXRORA.Dominio.Certidao) = Certidoes(oParametros)
        If Not IsNothing6(colCertidoes) AndAlso colCertidoes.Count > 0 Then
            ReDim Preserve _DadosGerais(UBound6(_DadosGerais, 1) + 1)
            _DadosGerais(UBound6(_DadosGerais, 1)).inOrdem = UBound6(_DadosGerais, 1)
            ' The label is singular for one certificate and plural otherwise. Several certificates
            ' are joined in one value as "Número 1 - Ano A; Número 2 - Ano B".
            _DadosGerais(UBound6(_DadosGerais, 1)).dsTermo = IIf6(colCertidoes.Count = 1, "Certidão da dívida ativa", "Certidões da dívida ativa")
            _DadosGerais(UBound6(_DadosGerais, 1)).dsConteudo = ""
            Select Case colCertidoes.Count
                Case 1
                    _DadosGerais(UBound6(_DadosGerais, 1)).dsConteudo = String.Format("Número {0} - Ano {1}", colCertidoes.FirstOrDefault.NumeroCertidao, colCertidoes.FirstOrDefault.Ano)
                Case Else
                    For Each oItem In colCertidoes
                        If String.IsNullOrWhiteSpace(_DadosGerais(UBound6(_DadosGerais, 1)).dsConteudo) Then
                            _DadosGerais(UBound6(_DadosGerais, 1)).dsConteudo = String.Format("Número {0} - Ano {1}", oItem.NumeroCertidao, oItem.Ano)
                        Else
                            _DadosGerais(UBound6(_DadosGerais, 1)).dsConteudo += String.Format("; Número {0} - Ano {1}", oItem.NumeroCertidao, oItem.Ano)
                        End If
                    Next
            End Select
        End If

        ' The serventia location row is added only when LOCAL_PROCESSO holds non-blank text.
        Dim StrLocalProcesso As String = BuscaOutrosParametros(oParametros, "LOCAL_PROCESSO")
        If Not String.IsNullOrWhiteSpace(StrLocalProcesso) Then
            ReDim Preserve _DadosGerais(UBound6(_DadosGerais, 1) + 1)
            _DadosGerais(UBound6(_DadosGerais, 1)).inOrdem = UBound6(_DadosGerais, 1)
            _DadosGerais(UBound6(_DadosGerais, 1)).dsTermo = "Localização na serventia"
            _DadosGerais(UBound6(_DadosGerais, 1)).dsConteudo = String.Format("{0}", StrLocalProcesso)
        End If

        ' A case without movements still counts as loaded; the user only gets a warning.
        If Not IncluiMovimetacoes(oProcessoJudicial) Then supSMsgBox("Não foram localizadas movimentações para exibir.", 48)
        ' The grid is refreshed once, after every row including the movements has been appended.
        IncluiDadoGeral()
        Return True
    End Function
    ''' <summary>
    ''' Appends the movement history below the header rows: a blank row, a title row, another blank
    ''' row, then the movements from the last array element back to the first. Returns False,
    ''' leaving the array untouched, when the response has no movement list or an empty one.
    ''' </summary>
    Private Function IncluiMovimetacoes(ByVal inProcessoJudicial As WebServiceTJE.tipoProcessoJudicial) As Boolean
        Dim bolRet As Boolean = False

        If Not IsNothing6(inProcessoJudicial.movimento) Then
            With inProcessoJudicial
                If .movimento.Count = 0 Then
                    bolRet = False
                Else
                    ReDim Preserve _DadosGerais(UBound6(_DadosGerais, 1) + 1)
                    _DadosGerais(UBound6(_DadosGerais, 1)).inOrdem = UBound6(_DadosGerais, 1)
                    _DadosGerais(UBound6(_DadosGerais, 1)).dsTermo = ""
                    _DadosGerais(UBound6(_DadosGerais, 1)).dsConteudo = ""

                    ReDim Preserve _DadosGerais(UBound6(_DadosGerais, 1) + 1)
                    _DadosGerais(UBound6(_DadosGerais, 1)).inOrdem = UBound6(_DadosGerais, 1)
                    _DadosGerais(UBound6(_DadosGerais, 1)).dsTermo = ""
                    _DadosGerais(UBound6(_DadosGerais, 1)).dsConteudo = "HISTÓRICO DE MOVIMENTAÇÕES"
                    _DadosGerais(UBound6(_DadosGerais, 1)).inJunta = False

                    ReDim Preserve _DadosGerais(UBound6(_DadosGerais, 1) + 1)
                    _DadosGerais(UBound6(_DadosGerais, 1)).inOrdem = UBound6(_DadosGerais, 1)
                    _DadosGerais(UBound6(_DadosGerais, 1)).dsTermo = ""
                    _DadosGerais(UBound6(_DadosGerais, 1)).dsConteudo = ""

                    ' Reverse order. A blank separator row follows every movement except the one
                    ' at index 0, so nothing trails the final block.
                    For iLoop As Short = UBound(.movimento) To 0 Step -1
                        With DirectCast(.movimento(iLoop), WebServiceTJE.tipoMovimentoProcessual)
                            ReDim Preserve _DadosGerais(UBound6(_DadosGerais, 1) + 1)
                            _DadosGerais(UBound6(_DadosGerais, 1)).inOrdem = UBound6(_DadosGerais, 1)
                            _DadosGerais(UBound6(_DadosGerais, 1)).dsTermo = "Tipo do Movimento"
                            ' Each movement block opens with a "Tipo do Movimento" row holding the
                            ' movement's description.
                            _DadosGerais(UBound6(_DadosGerais, 1)).dsConteudo = String.Format("{0}", .Item.Descricao)

                            If Not IsNothing6(.complemento) Then
                                ' Each complement string becomes one row, split on ':' into label
                                ' and value.
                                For Each sComplemento As String In .complemento
                                    ReDim Preserve _DadosGerais(UBound6(_DadosGerais, 1) + 1)
                                    _DadosGerais(UBound6(_DadosGerais, 1)).inOrdem = UBound6(_DadosGerais, 1)
                                    Dim lstComplemento As List(Of String) = sComplemento.Split(":"c).ToList
                                    ' When any piece contains "Data", the pieces containing it
                                    ' become the label and every other piece is parsed as yyyyMMdd
                                    ' and shown as dd/MM/yyyy. Otherwise the first piece is the
                                    ' label and the second the value, and further pieces are
                                    ' ignored, so "Tipo:Oral:extra" shows "Tipo" with "Oral".
                                    Dim bolTemData As Boolean = (lstComplemento.FindIndex(Function(x) x.Contains("Data")) >= 0)
                                    Dim inPosicao As Short = 1
                                    For Each sItemComplemento As String In lstComplemento
                                        If bolTemData Then
                                            If sItemComplemento.Contains("Data") Then
                                                _DadosGerais(UBound6(_DadosGerais, 1)).dsTermo = sItemComplemento
                                            Else
                                                ' A non-label piece that is not exactly eight
                                                ' yyyyMMdd digits after trimming makes ParseExact
                                                ' throw. That aborts the whole build through
                                                ' BuscaProcessoTJ's handler.
                                                _DadosGerais(UBound6(_DadosGerais, 1)).dsConteudo = Format6(Date.ParseExact(Trim(sItemComplemento), "yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture), "dd/MM/yyyy", 0, 0)
                                            End If
                                        Else
                                            Select Case inPosicao
                                                Case 1
                                                    _DadosGerais(UBound6(_DadosGerais, 1)).dsTermo = Trim(sItemComplemento)
                                                Case 2
                                                    _DadosGerais(UBound6(_DadosGerais, 1)).dsConteudo = Trim(sItemComplemento)
                                            End Select
                                        End If
                                        inPosicao += 1
                                    Next
                                Next
                            End If

                            If Not IsNothing6(.idDocumentoVinculado) Then
                                ReDim Preserve _DadosGerais(UBound6(_DadosGerais, 1) + 1)
                                _DadosGerais(UBound6(_DadosGerais, 1)).inOrdem = UBound6(_DadosGerais, 1)
                                _DadosGerais(UBound6(_DadosGerais, 1)).dsTermo = "Doc(s) vinculado(s)"
                                Dim colDocumentosVinculados As New List(Of Global.IXRORA.Dominio.ProcessoTJDocumento)
                                For Each sIdDocumentoVinculado In .idDocumentoVinculado.ToList
                                    ' Looks each linked id up with _DtReferencia, which is why the
                                    ' column-2 click sets it before BuscaProcessoTJ runs. Each id
                                    ' contributes its own document plus every document
                                    ' ObterVinculados reports for it.
                                    colDocumentosVinculados.Add(ServicoProcessoTJDocumento.Obter(inProcessoJudicial.dadosBasicos.numero, _
                                                                                                 _DtReferencia, _
                                                                                                 CType(sIdDocumentoVinculado, Long)))
                                    For Each oItem As Global.IXRORA.Dominio.ProcessoTJDocumento In ServicoProcessoTJDocumento.ObterVinculados(inProcessoJudicial.dadosBasicos.numero, _
                                                                                                                                _DtReferencia, _
                                                                                                                                CType(sIdDocumentoVinculado, Long))
                                        colDocumentosVinculados.Add(ServicoProcessoTJDocumento.Obter(inProcessoJudicial.dadosBasicos.numero, _
                                                                                                     _DtReferencia, _
                                                                                                     oItem.Documento))
                                    Next
                                Next
                                ' The collected documents are sorted by page and their numbers
                                ' joined with ';', the separator trgDadosGerais_ClickOnPoint
                                ' splits on. Documents 11 on page 5 and 7 on page 2 give "7;11".
                                For Each oItem In colDocumentosVinculados.OrderBy(Function(x) x.Pagina)
                                    _DadosGerais(UBound6(_DadosGerais, 1)).dsConteudo += If(String.IsNullOrWhiteSpace(_DadosGerais(UBound6(_DadosGerais, 1)).dsConteudo), "", ";") & CStr(oItem.Documento)
                                Next
                            End If

                            If iLoop > 0 Then
                                ReDim Preserve _DadosGerais(UBound6(_DadosGerais, 1) + 1)
                                _DadosGerais(UBound6(_DadosGerais, 1)).inOrdem = UBound6(_DadosGerais, 1)
                                _DadosGerais(UBound6(_DadosGerais, 1)).dsTermo = ""
                                _DadosGerais(UBound6(_DadosGerais, 1)).dsConteudo = ""
                            End If
                        End With
                    Next
                    bolRet = True
                End If
            End With
        End If
        Return bolRet
    End Function
    ''' <summary>
    ''' Appends one stored document to the documents grid. Duplicates are detected by distribution
    ''' number plus document number only, so the same document under another reference date is still
    ''' refused.
    ''' </summary>
    Private Function IncluiDocumento(ByVal inNroDistribuicao As String, ByVal inDtReferencia As Date, ByVal inDocumento As Long) As Boolean
        Dim oProcessoTJEDocumento As Global.IXRORA.Dominio.ProcessoTJDocumento = _
            ServicoProcessoTJDocumento.Obter(inNroDistribuicao, inDtReferencia, inDocumento)
        If IsNothing6(oProcessoTJEDocumento) Then
            supSMsgBox("Processo não foi localizado na base de dados.", vbExclamation)
            Return False
        End If
        If IsNothing6(_Documentos) Then
            ReDim _Documentos(0)
            _Documentos(0) = oProcessoTJEDocumento
        Else
            If _Documentos.Where(Function(x) x.Numero = inNroDistribuicao And x.Documento = inDocumento).Count > 0 Then
                supSMsgBox("Documento já se encontra na lista.", vbExclamation)
                Return False
            End If
            ReDim Preserve _Documentos(UBound6(_Documentos, 1) + 1)
            _Documentos(UBound6(_Documentos, 1)) = oProcessoTJEDocumento
        End If
        IncluiDocumento()
        Return True
    End Function
    ''' <summary>
    ''' Sets the row count from the array length, makes the grid fetch its rows again through
    ''' Refresh(0), and moves the selection to the first row.
    ''' </summary>
    Private Sub IncluiProcesso()
        trgProcessos.Rows = UBound6(_Processos, 1) + 1
        trgProcessos.Refresh(0)
        trgProcessos.RowIndex = 1
    End Sub
    ''' <summary>
    ''' Queues cases from whichever tab is active; the optional typed reference date applies to
    ''' every case queued in one click. The range tab looks up every code from start to end
    ''' inclusive and skips codes with no case. Cases without a distribution number are collected
    ''' for one warning at the end. The list tab does the same for its validated rows.
    ''' </summary>
    Private Sub IncluiProcesso(ByVal inAba As String)

        Dim strProcessosNaoConsultados As New List(Of String)

        Select Case inAba
            Case "tabArgumengtos_Digitacao"
                IncluiProcesso(NumeroDistribuicao, mskDtReferencia.Text)
            Case "tabArgumengtos_Faixa"
                ' The loop bounds are the mask texts converted to Integer; a start of 10 and an
                ' end of 12 look up codes 10, 11 and 12.
                For iItem As Integer = mskCdProcessoIni.Text To mskcdProcessoFinal.Text
                    Dim oProcesso As Global.IXRORA.Controlador.DTOProcesso = ProcessoControlador.ObterPeloCodigo(iItem)
                    If Not IsNothing6(oProcesso) Then
                        If Not String.IsNullOrWhiteSpace(oProcesso.NrDistribuicao) Then
                            IncluiProcesso(oProcesso.NrDistribuicao, mskDtReferencia.Text)
                        Else
                            strProcessosNaoConsultados.Add(CStr(oProcesso.Codigo))
                        End If
                    End If
                    oProcesso = Nothing
                Next
                ' The range and list tabs are cleared after their cases are queued, whether or not
                ' each include succeeded.
                LimpaFaixa()
            Case "tabArgumengtos_Relacao"
                ' Slot 0 and unvalidated rows are Nothing and are skipped.
                For Each oProcesso In _dtoProcessos
                    If Not IsNothing6(oProcesso) Then
                        If Not String.IsNullOrWhiteSpace(oProcesso.NrDistribuicao) Then
                            IncluiProcesso(oProcesso.NrDistribuicao, mskDtReferencia.Text)
                        Else
                            strProcessosNaoConsultados.Add(CStr(oProcesso.Codigo))
                        End If
                    End If
                Next
                LimpaRelacao()
        End Select
        If strProcessosNaoConsultados.Count > 0 Then
            supSMsgBox("Processo(s) abaixo não possui(em) número de distribuição e, por isso, não foi(ram) para o quadro: " & vbCrLf & vbCrLf & _
                       String.Join(vbCrLf, strProcessosNaoConsultados), 48)
        End If
    End Sub
    ''' <summary>
    ''' Same row-count refresh as IncluiProcesso(), for the details grid; called after each rebuild
    ''' or filter of _DadosGerais.
    ''' </summary>
    Private Sub IncluiDadoGeral()
        trgDadosGerais.Rows = UBound6(_DadosGerais, 1) + 1
        trgDadosGerais.Refresh(0)
        trgDadosGerais.RowIndex = 1
    End Sub
    ''' <summary>
    ''' Same row-count refresh for the documents grid; called after every add, removal or filter of
    ''' _Documentos.
    ''' </summary>
    Private Sub IncluiDocumento()
        trgDocumentos.Rows = UBound6(_Documentos, 1) + 1
        trgDocumentos.Refresh(0)
        trgDocumentos.RowIndex = 1
    End Sub
    ''' <summary>
    ''' Drops the queue entry by number rather than by index; since IncluiProcesso refuses
    ''' duplicates, this removes exactly one entry. The current case is forgotten and the details
    ''' and documents grids are cleared, whichever case they showed.
    ''' </summary>
    Private Sub RemoveProcesso(ByVal inPosicao As Short)
        _Processos = (From x In _Processos Where x.NrDistribuicao <> _Processos(inPosicao).NrDistribuicao).ToArray
        _NrDistribuicao = String.Empty
        _DtReferencia = Date.MinValue
        RemoveDadosGerais()
        RemoveDocumentos()
        IncluiProcesso()
    End Sub
    ''' <summary>
    ''' Keeps only rows labelled with the header title and refreshes the grid. The rows built by
    ''' IncluiDadoGeral and IncluiMovimetacoes use other labels, so all of those are removed.
    ''' </summary>
    Private Sub RemoveDadosGerais()
        If Not IsNothing6(_DadosGerais) Then
            _DadosGerais = (From x In _DadosGerais Where x.dsTermo = "CABEÇALHO DO PROCESSO JUDICIAL").ToArray
            IncluiDadoGeral()
        End If
    End Sub
    ''' <summary>
    ''' Removes the entry matching both the number and the document of the clicked row. The target
    ''' is read inside the query before the array is replaced.
    ''' </summary>
    Private Sub RemoveDocumento(ByVal inPosicao As Short)
        _Documentos = (From x In _Documentos Where Not (x.Numero = _Documentos(inPosicao).Numero And x.Documento = _Documentos(inPosicao).Documento)).ToArray
        IncluiDocumento()
    End Sub
    ''' <summary>
    ''' Keeps only entries whose Numero and Documento both equal -1000, then refreshes the grid.
    ''' BuscaProcessoTJ and BuscaDocumentosProcessoTJ run this before listing documents.
    ''' </summary>
    Private Sub RemoveDocumentos()
        If Not IsNothing6(_Documentos) Then
            _Documentos = (From x In _Documentos Where x.Numero = -1000 And x.Documento = -1000).ToArray
            IncluiDocumento()
        End If
    End Sub
    ''' <summary>
    ''' Queries one case. Online, a basic query is followed by a documents query, and each stored
    ''' document is then listed. If the basic query fails, the stored documents are listed without
    ''' per-document queries, and a notice says older data is shown. Both paths then rebuild the
    ''' details grid from the stored record. Any exception clears both grids and shows its message;
    ''' the Finally block hides the progress window on every exit, including the early Exit Sub.
    ''' </summary>
    Private Sub BuscaProcessoTJ(ByVal inNroDistribuicao As String, ByVal inDtReferencia As String)
        Dim objProgresso As New clsProgresso
        Dim bolConsultaOffline As Boolean = False
        Try

            With objProgresso
                .Titulo = "Integração TORRAVO PC x TJE:"
                .Mensagem(1) = "Consultando Processo via webservice."
                .Mensagem(2) = "Aguarde, este processo pode demorar alguns minutos."
                .Mensagem(3) = ""
                .TipoImagem = LannoLia.enuImagemProgresso.Informacao
                .BotaoCancela = False
                .MostraJanela()
            End With

            '* Se alguem tirar abaixo, remove janela
            '* =====================================
            RemoveDadosGerais()
            RemoveDocumentos()

            '* Consulta o processo para atualizar o banco de dados
            Dim oProcesso As Global.IXRORA.Controlador.DTOProcesso = ProcessoControlador.ObterPeloNumeroDeDistribuicao(inNroDistribuicao)
            ' Both queries go out for the first person on the case flagged as client. The empty
            ' last argument means no single document is targeted.
            If TgalnovioControlador.ConsultarProcesso(oProcesso.Pessoas.Where(Function(x) x.IsCliente).FirstOrDefault.Codigo, _
                                                     inNroDistribuicao, _
                                                     CDate6(inDtReferencia), _
                                                     Global.IXRORA.Dominio.ConsultarProcessoOpcao.IntegracaoTgalnovioBasico, _
                                                     "") Then
                If Not TgalnovioControlador.ConsultarProcesso(oProcesso.Pessoas.Where(Function(x) x.IsCliente).FirstOrDefault.Codigo, _
                                                             inNroDistribuicao, _
                                                             CDate6(inDtReferencia), _
                                                             Global.IXRORA.Dominio.ConsultarProcessoOpcao.IntegracaoTgalnovioDocumentos, _
                                                             "") Then
                    supSMsgBox("Não foi possível obter documentos do processo junto ao TJ.", vbExclamation)
                    Exit Sub
                End If

                ' A documents query that succeeds but lists nothing only raises a warning; the
                ' details are still built.
                If Not BuscaDocumentosProcessoTJ(oProcesso, CDate6(inDtReferencia)) Then
                    supSMsgBox("Nenhum documento foi encontrado para ser listado. ", vbExclamation)
                End If

            Else
                ' The offline flag is True only when stored documents were listed, so the
                ' unavailability notice appears only when there is older data to show.
                bolConsultaOffline = BuscaDocumentosProcessoTJ(oProcesso, CDate6(inDtReferencia), True)
            End If

            If Not IncluiDadoGeral(inNroDistribuicao) Then
                supSMsgBox("Não foi possível recuperar dados do processo consultado no TJ, armazenado na base de dados.", vbExclamation)
                Exit Sub
            End If
            ' Recorded only after the details were built successfully.
            _NrDistribuicao = inNroDistribuicao
            _DtReferencia = CDate(inDtReferencia)

            If bolConsultaOffline Then
                supSMsgBox("Consulta ao TJ indisponível. Você está visualizando dados da última consulta realizada com sucesso.", vbExclamation)
            End If

        Catch ex As Exception
            RemoveDadosGerais()
            RemoveDocumentos()
            supSMsgBox(ex.Message, vbCritical)
        Finally
            '* Fecha janela de progresso
            '* =========================
            objProgresso.EscondeJanela()
            objProgresso = Nothing
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        End Try
    End Sub
    ''' <summary>
    ''' Lists every stored document for the number and reference date in the documents grid, highest
    ''' page first. Returns True once at least one has been listed. When online, each document is
    ''' also requested individually through the integration controller before it is listed. An empty
    ''' distribution number lists nothing and returns False.
    ''' </summary>
    Private Function BuscaDocumentosProcessoTJ(ByVal inProcesso As Global.IXRORA.Controlador.DTOProcesso, ByVal inDtReferencia As Date, Optional ByVal inOffline As Boolean = False) As Boolean
        BuscaDocumentosProcessoTJ = False
        Dim bolErro As Boolean = False

        Try
            '* Limpa documentos analisados
            '* ===========================
            RemoveDocumentos()

            If Not String.IsNullOrWhiteSpace(inProcesso.NrDistribuicao) Then
                For Each oProcessoTJDocumento In ServicoProcessoTJDocumento.Obter(inProcesso.NrDistribuicao, _
                                                                                  inDtReferencia).OrderByDescending(Function(h) h.Pagina)

                    '* Consulta o processo para comparar documentos encontrados
                    '* ========================================================
                    If Not inOffline Then
                        ' Requests this one document by number for the case's first client, using
                        ' the Documento option.
                        If TgalnovioControlador.ConsultarProcesso(inProcesso.Pessoas.Where(Function(x) x.IsCliente).Select(Function(p) p.Codigo).FirstOrDefault, _
                                                                 inProcesso.NrDistribuicao, _
                                                                 inDtReferencia, _
                                                                 Global.IXRORA.Dominio.ConsultarProcessoOpcao.IntegracaoTgalnovioDocumento, _
                                                                 oProcessoTJDocumento.Documento) Then
                            If Not bolErro Then bolErro = True
                        End If
                    End If

                    '* Atualiza informações cadastrais do processo, com base nos dados obtidos no TJ.
                    '* ==============================================================================    
                    IncluiDocumento(inProcesso.NrDistribuicao, inDtReferencia, oProcessoTJDocumento.Documento)
                    ' The function name doubles as the result variable, turned True by the first
                    ' listed document.
                    If BuscaDocumentosProcessoTJ = False Then
                        BuscaDocumentosProcessoTJ = True
                    End If

                Next
            End If
        Catch ex As Exception
            ' Rethrown carrying only the message, which BuscaProcessoTJ's handler shows.
            Throw New Exception(ex.Message)
        Finally
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        End Try

    End Function
    ''' <summary>
    ''' Resets the active tab after a successful include. The typed tab keeps the number parts,
    ''' clears only the date and refocuses the verifier. The range and list tabs are emptied.
    ''' </summary>
    Private Sub VoltaCampo()
        Select Case tabArgumentos.SelectedTab.Name
            Case "tabArgumengtos_Digitacao"
                mskDtReferencia.Text = String.Empty
                supVoltaCampo(mskNumeroVerificador)
            Case "tabArgumengtos_Faixa"
                LimpaFaixa()
                supVoltaCampo(mskCdProcessoIni)
            Case "tabArgumengtos_Relacao"
                LimpaRelacao()
        End Select
    End Sub
    ''' <summary>
    ''' Deletes the selected list row by shifting later slots down one and shrinking the array, so
    ''' slot N keeps matching grid row N. With rows 1 to 3 and row 2 selected, slot 3 moves into
    ''' slot 2 and UBound becomes 2. Deleting the only row leaves just slot 0, so a fresh blank row
    ''' is added instead of an empty grid.
    ''' </summary>
    Private Sub ExcluiLinhaRelacao()
        If trgRelacao.RowIndex > 0 Then
            For iIndex As Integer = trgRelacao.RowIndex + 1 To trgRelacao.Rows
                _dtoProcessos(iIndex - 1) = _dtoProcessos(iIndex)
            Next
            ReDim Preserve _dtoProcessos(UBound6(_dtoProcessos, 1) - 1)
            If UBound6(_dtoProcessos, 1) = 0 Then
                IncluiNovaLinhaRelacao()
            Else
                trgRelacao.Rows = UBound6(_dtoProcessos, 1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Grows the array by one Nothing slot and sets the row count to the new UBound, which keeps
    ''' slot 0 outside the grid.
    ''' </summary>
    Private Sub IncluiNovaLinhaRelacao()
        ReDim Preserve _dtoProcessos(UBound6(_dtoProcessos, 1) + 1)
        trgRelacao.Rows = UBound6(_dtoProcessos, 1)
    End Sub
    ''' <summary>
    ''' Opens a stored document in an external viewer. The target file is first created empty by
    ''' opening it for output and closing it. The document's stored content and that path then go to
    ''' modPCWORD.funExibeArquivo. When that succeeds, the file is opened with the application
    ''' associated with its extension. A document missing from the table stops with a message after
    ''' the empty file exists.
    ''' </summary>
    Private Sub subVisualizaPDF(ByVal inNroDistribuicao As String, ByVal inDtReferencia As Date, ByVal inNroDocumento As Long)
        Dim sExtensao As String = "pdf"
        Dim sFileName As String = ""
        Dim sNomeArquivoCorrente As String = ""
        Dim objImpressao As New LannoLia.clsImpressao

        _fileName = Space(250)

        ' There is one temporary file per user code and document. For example, user 42 and
        ' document 7 give "<app path>\Temp00042Anexo.7.pdf", still matched by the "Anexo.*" clean-ups.
        sFileName = App6.Path & "\Temp" & Format6(LannoLia.modTALMERIA.glbCdUsuario, "00000", 0, 0) & "Anexo." & CStr(inNroDocumento) & "." & sExtensao
        ' FreeFile6 yields a free file number, kept here as text and converted back with CInt for
        ' the open and close calls.
        sNomeArquivoCorrente = FreeFile6(0)
        FileOpen6(CInt(sNomeArquivoCorrente), sFileName, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)
        FileClose6(CInt(sNomeArquivoCorrente))

        Dim oProcessoTJEDocumento As Global.IXRORA.Dominio.ProcessoTJDocumento = _
            ServicoProcessoTJDocumento.Obter(inNroDistribuicao, If(IsNothing6(inDtReferencia), Date.MinValue, inDtReferencia), inNroDocumento)

        If IsNothing6(oProcessoTJEDocumento) Then
            supSMsgBox("Documento não foi localizado na base de dados.", vbExclamation)
            Exit Sub
        End If

        If modPCWORD.funExibeArquivo(sFileName, oProcessoTJEDocumento.Conteudo) Then
            If UCase(sExtensao) <> "REL" And UCase(sExtensao) <> "EDC" Then
                If modPCARCETIL.funChamaAplicativoAssociado(Me, sFileName, 0) Then
                End If
            Else
                objImpressao.NomeArquivo = sFileName
                objImpressao.ApresentaVisualizacaoRelatorio()
                objImpressao = Nothing
            End If


        End If

    End Sub
    ''' <summary>
    ''' Returns the value of the first parameter whose name equals inNome exactly, case included.
    ''' Returns an empty string when the array is Nothing, no name matches, or the matching value is
    ''' Nothing.
    ''' </summary>
    Private Function BuscaOutrosParametros(ByVal inParametros As WebServiceTJE.tipoParametro(), ByVal inNome As String) As String
        If Not IsNothing6(inParametros) Then
            Return If((From x In inParametros Where x.nome.Equals(inNome) Select x.valor).FirstOrDefault, "")
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Collects debt certificates in parameter order from two forms. A NUMERO_CERTIDAO parameter
    ''' pairs its value with the year found by AnoCertidao. A CDA parameter carries XML, and each
    ''' CDA child element of its root becomes one certificate. The list is empty, never Nothing,
    ''' when there are no parameters.
    ''' </summary>
    Private Function Certidoes(ByVal inParametros As WebServiceTJE.tipoParametro()) As List(Of Global.IXRORA.Dominio.Certidao)
        Dim colRetorno As New List(Of Global.IXRORA.Dominio.Certidao)
        If Not IsNothing6(inParametros) Then
            For iItem As Short = 0 To UBound(inParametros)
                If inParametros(iItem).nome.Equals("NUMERO_CERTIDAO") Then
                    colRetorno.Add(New Global.IXRORA.Dominio.Certidao() With {.NumeroCertidao = inParametros(iItem).valor, _
                                                                   .Ano = AnoCertidao(inParametros, iItem)})
                ElseIf inParametros(iItem).nome.Equals("CDA") Then
                    ' Each CDA element must have numeroCertidao and exercicio children; malformed
                    ' XML or a missing element throws out through IncluiDadoGeral.
                    Dim StrCodigoCDA = (From x In XDocument.Parse(inParametros(iItem).valor).Root.Elements Where x.Name = "CDA").ToList
                    For Each oItem In StrCodigoCDA
                        colRetorno.Add(New Global.IXRORA.Dominio.Certidao With {.NumeroCertidao = oItem.Element("numeroCertidao").Value, _
                                                                     .Ano = oItem.Element("exercicio").Value})
                    Next
                End If
            Next
        End If

        Return colRetorno
    End Function
    ''' <summary>
    ''' Scans forward from the certificate number's own position and returns the first ANO_EXERCICIO
    ''' value found. A year listed before the number is not seen, and an empty string comes back
    ''' when no year follows.
    ''' </summary>
    Private Function AnoCertidao(ByVal inParametros As WebServiceTJE.tipoParametro(), ByVal inPosicao As Short) As String
        If Not IsNothing6(inParametros) Then
            For iItem As Short = inPosicao To UBound(inParametros)
                If inParametros(iItem).nome.Equals("ANO_EXERCICIO") Then
                    Return inParametros(iItem).valor
                End If
            Next
        End If
        Return String.Empty
    End Function
    ''' <summary>
    ''' Applies the shared form setup under an hourglass cursor, then clears everything so the grids
    ''' start empty and the list tab has its blank row.
    ''' </summary>
    Private Sub frmConsultaProcessosTJ_Load() Handles MyBase.Load
        subPoeHelpContexIdObjetos(Me)
        supTornaLabelTransparente(Me)
        supCentralizaForm(Me)
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        supAtribuiPermissaoBotoes(Me)
        supVoltaCampo(mskNumeroVerificador)
        LimpaForm()
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
    End Sub
    ''' <summary>
    ''' Clears the whole form, including the queue and the case on display, and returns focus to the
    ''' first number part.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        LimpaForm()
        supVoltaCampo(mskNumeroVerificador)
    End Sub
    ''' <summary>
    ''' Validates the active tab, queues its cases and resets the tab; nothing is queued or reset
    ''' when validation fails.
    ''' </summary>
    Private Sub cmdIncluir_Click() Handles cmdIncluir.Click
        If ValidaPreenchimento() Then
            IncluiProcesso(tabArgumentos.SelectedTab.Name)
            VoltaCampo()
        End If
    End Sub
    ''' <summary>
    ''' Grid rows are 1-based and the array 0-based. Columns 1 and 2 hold a blank so that their
    ''' cells act as the remove and query targets in trgProcessos_ClickOnPoint. Column 3 shows the
    ''' punctuated number and column 4 the stored reference date.
    ''' </summary>
    Private Sub trgProcessos_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgProcessos.Fetch
        Select Case col
            Case 1
                Value = " "
            Case 2
                Value = " "
            Case 3
                Value = NumeroDistribuicao(Trim(_Processos(Row - 1).NrDistribuicao))
            Case 4
                Value = Trim(_Processos(Row - 1).DtReferencia)
        End Select
    End Sub
    ''' <summary>
    ''' Column 1 returns "1" only for linked-document rows, the same test the click handler uses
    ''' before opening documents.
    ''' </summary>
    Private Sub trgDadosGerais_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgDadosGerais.Fetch
        Select Case col
            Case 1
                If Trim(_DadosGerais(Row - 1).dsTermo).Equals("Doc(s) vinculado(s)") Then
                    Value = "1"
                Else
                    Value = "0"
                End If
            Case 2
                Value = Trim(_DadosGerais(Row - 1).dsTermo)

            Case 3
                Value = Trim(_DadosGerais(Row - 1).dsConteudo)
        End Select
    End Sub
    ''' <summary>
    ''' Column 1 is the viewing target for trgDocumentos_ClickOnPoint; the other columns show date,
    ''' document number, page and description.
    ''' </summary>
    Private Sub trgDocumentos_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgDocumentos.Fetch
        Select Case col
            Case 1
                Value = " "
            Case 2
                Value = Format6(_Documentos(Row - 1).DataHora, "dd/MM/yyyy", 0, 0)
            Case 3
                Value = Trim(_Documentos(Row - 1).Documento)
            Case 4
                Value = Trim(_Documentos(Row - 1).Pagina)
            Case 5
                Value = Trim(_Documentos(Row - 1).Descricao)
        End Select
    End Sub
    ''' <summary>
    ''' Column 1 mirrors the linked-document flag; column 3 gives the full value as tooltip only on
    ''' rows labelled "Descrição".
    ''' </summary>
    Private Sub trgDadosGerais_FetchToolTip(ByVal Row As Integer, ByVal Col As Short, ByVal ColumnText As String, ByRef Value As String) Handles trgDadosGerais.FetchToolTip
        Select Case Col
            Case 1
                If Trim(_DadosGerais(Row - 1).dsTermo).Equals("Doc(s) vinculado(s)") Then
                    Value = "1"
                Else
                    Value = "0"
                End If
            Case 3
                If Trim(_DadosGerais(Row - 1).dsTermo).Equals("Descrição") Then
                    Value = Trim(_DadosGerais(Row - 1).dsConteudo)
                Else
                    Value = ""
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Column 1 asks for confirmation before removing. Column 2 first records the case and date as
    ''' current, because IncluiMovimetacoes reads _DtReferencia while BuscaProcessoTJ builds the
    ''' details.
    ''' </summary>
    Private Sub trgProcessos_ClickOnPoint(ByVal Row As Integer, ByVal col As Short, ByVal Botao As Short, ByRef Cancel As Boolean) Handles trgProcessos.ClickOnPoint
        Select Case col
            Case 1
                If supFMsgBox(String.Format("Deseja remover o processo {0}. Confirma?", NumeroDistribuicao(_Processos(Row - 1).NrDistribuicao)), vbYesNo + vbQuestion, 0) = vbYes Then
                    RemoveProcesso(Row - 1)
                End If
            Case 2
                _NrDistribuicao = _Processos(Row - 1).NrDistribuicao
                _DtReferencia = CDate(_Processos(Row - 1).DtReferencia)
                BuscaProcessoTJ(_Processos(Row - 1).NrDistribuicao, _Processos(Row - 1).DtReferencia)
        End Select
    End Sub
    ''' <summary>
    ''' Views the clicked document with its own number, date and document fields.
    ''' </summary>
    Private Sub trgDocumentos_ClickOnPoint(ByVal Row As Integer, ByVal col As Short, ByVal Botao As Short, ByRef Cancel As Boolean) Handles trgDocumentos.ClickOnPoint
        Select Case col
            Case 1
                subVisualizaPDF(_Documentos(Row - 1).Numero, _Documentos(Row - 1).DataHora, _Documentos(Row - 1).Documento)
        End Select
    End Sub
    ''' <summary>
    ''' Each ';'-separated number is opened in turn for the case currently shown; each piece is
    ''' converted implicitly to the Long document parameter.
    ''' </summary>
    Private Sub trgDadosGerais_ClickOnPoint(ByVal Row As Integer, ByVal Col As Short, ByVal Button As Short, ByRef Cancel As Boolean) Handles trgDadosGerais.ClickOnPoint
        Select Case Col
            Case 1
                If Trim(_DadosGerais(Row - 1).dsTermo).Equals("Doc(s) vinculado(s)") Then
                    Dim colValores As String() = _DadosGerais(Row - 1).dsConteudo.Split(";"c)
                    For Each sValor As String In colValores
                        subVisualizaPDF(_NrDistribuicao, _DtReferencia, sValor)
                        ' Each document is written to its own per-user file. The 1.5 second
                        ' pause separates consecutive openings.
                        Threading.Thread.Sleep(1500)
                    Next

                End If
        End Select
    End Sub
    ''' <summary>
    ''' Opens the case lookup. A selection fills the start code and sends TAB, which moves focus out
    ''' and triggers the Leave handler. A cancelled lookup only restores focus and the cursor.
    ''' </summary>
    Private Sub mskCdProcessoIni_ButtonClick() Handles mskCdProcessoIni.ButtonClick
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        funConsultaTabela("Pessoa_Processo")

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskCdProcessoIni.Text = glbItemSelect
            supVoltaCampo(mskCdProcessoIni)
            modRotinas.SendKeys("{TAB}", False)
        Else
            supVoltaCampo(mskCdProcessoIni)
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        End If
    End Sub
    ''' <summary>
    ''' Shows the area and action type of the start case. An unknown code raises a message and keeps
    ''' focus in the field.
    ''' </summary>
    Private Sub mskCdProcessoIni_Leave(sender As Object, e As EventArgs) Handles mskCdProcessoIni.Leave
        If Not String.IsNullOrWhiteSpace(mskCdProcessoIni.Text) Then
            Dim oProcesso As Global.IXRORA.Controlador.DTOProcesso = ProcessoControlador.ObterPeloCodigo(CInt(mskCdProcessoIni.Text))
            If IsNothing6(oProcesso) Then
                supSMsgBox("Processo não foi localizado na base de dados.", vbExclamation)
                supVoltaCampo(mskCdProcessoIni)
            Else
                With oProcesso
                    lblAreaIni.Caption = AreaServico.Carregar(CShort(.Area)).Descricao
                    lblTipoIni.Caption = ServicoTipoAcao.ObterPeloCodigoEArea(CShort(.TipoAcao), .Area).Descricao
                End With

                ' Copying the start code into an empty end field lets a single code be queued as a
                ' one-item range.
                If supCampoPreenchido(mskcdProcessoFinal) = False Then
                    mskcdProcessoFinal.Text = mskCdProcessoIni.Text
                End If

                supVoltaCampo(mskcdProcessoFinal)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same lookup flow as the start field, for the end code.
    ''' </summary>
    Private Sub mskcdProcessoFinal_ButtonClick() Handles mskcdProcessoFinal.ButtonClick
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        funConsultaTabela("Pessoa_Processo")

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskcdProcessoFinal.Text = glbItemSelect
            supVoltaCampo(mskcdProcessoFinal)
            modRotinas.SendKeys("{TAB}", False)
        Else
            supVoltaCampo(mskcdProcessoFinal)
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        End If
    End Sub
    ''' <summary>
    ''' Shows the area and action type of the end case, then moves focus to the include button.
    ''' </summary>
    Private Sub mskcdProcessoFinal_Leave(sender As Object, e As EventArgs) Handles mskcdProcessoFinal.Leave
        If Not String.IsNullOrWhiteSpace(mskcdProcessoFinal.Text) Then
            Dim oProcesso As Global.IXRORA.Controlador.DTOProcesso = ProcessoControlador.ObterPeloCodigo(CInt(mskcdProcessoFinal.Text))
            If IsNothing6(oProcesso) Then
                supSMsgBox("Processo não foi localizado na base de dados.", vbExclamation)
                supVoltaCampo(mskcdProcessoFinal)
            Else
                With oProcesso
                    lblAreafim.Caption = AreaServico.Carregar(CShort(.Area)).Descricao
                    lblTipoFim.Caption = ServicoTipoAcao.ObterPeloCodigoEArea(CShort(.TipoAcao), .Area).Descricao
                End With
                Me.cmdIncluir.SetFocus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' The lookup button on column 1 writes the selected code into the current cell and sends TAB
    ''' to run CellValidate. A cancelled lookup sends Home instead.
    ''' </summary>
    Private Sub trgRelacao_ButtonClick() Handles trgRelacao.ButtonClick
        Select Case trgRelacao.ColumnIndex
            Case 1
                funConsultaTabela("Pessoa_Processo")

                If Not String.IsNullOrEmpty(glbItemSelect) Then
                    trgRelacao.ColumnText(trgRelacao.ColumnIndex) = glbItemSelect
                    modRotinas.SendKeys("{TAB}", False)
                    ' Cleared so that a later cancelled lookup is not mistaken for this selection.
                    glbItemSelect = Null6
                Else
                    modRotinas.SendKeys("{Home}", False)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Resolves column 1 of a list row into a case DTO and stores it at the row's slot, cancelling
    ''' the edit when the cell is empty, unknown or already listed.
    ''' </summary>
    Private Sub trgRelacao_CellValidate(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgRelacao.CellValidate
        Dim oProcessoTJEDocumento As Global.IXRORA.Controlador.DTOProcesso
        Try
            If Not supValidaCampo(trgRelacao) Then Exit Sub
            Select Case Col
                Case 1
                    If Value <> "" Then
                        Try
                            Dim iProcesso As Integer = 0
                            ' A numeric value is tried first as an internal case code; if that
                            ' finds nothing, the same text is tried as a distribution number.
                            If Integer.TryParse(Value, iProcesso) Then
                                '* Tenta obter sem tirar formatação
                                '* ================================
                                oProcessoTJEDocumento = ProcessoControlador.ObterPeloCodigo(CInt(Value))
                            End If
                        Catch ex As Exception
                            Exit Sub
                        End Try
                        If IsNothing(oProcessoTJEDocumento) Then
                            Try
                                '* Tenta obter removendo formatação
                                '* ================================
                                oProcessoTJEDocumento = ProcessoControlador.ObterPeloNumeroDeDistribuicao(Value)
                            Catch ex As Exception
                                Exit Sub
                            End Try
                        End If
                        If IsNothing(oProcessoTJEDocumento) Then
                            supSMsgBox("Processo não localizado.", vbExclamation)
                            Cancel = True
                            Exit Sub
                        End If
                        ' Contains compares the found DTO through its Equals against every slot,
                        ' including the Nothing ones.
                        If _dtoProcessos.Contains(oProcessoTJEDocumento) Then
                            supSMsgBox("Processo já está na relação.", vbExclamation)
                            Cancel = True
                            Exit Sub
                        End If
                    Else
                        supSMsgBox("Campo com conteúdo obrigatório.", vbCritical)
                        Cancel = True
                        Exit Sub
                    End If
                    ' Row doubles as the array index because slot 0 is unused.
                    _dtoProcessos(Row) = oProcessoTJEDocumento
                    trgRelacao.ColumnText(1) = _dtoProcessos(Row).Codigo
                    trgRelacao.ColumnText(2) = _dtoProcessos(Row).NrDistribuicao
                    ' Shows the last person flagged principal, or a blank when there is none.
                    trgRelacao.ColumnText(3) = If(_dtoProcessos(Row).Pessoas.Where(Function(x) x.Principal).Select(Function(x) x.Nome).LastOrDefault, "")
            End Select
        Catch ex As Exception
            ' Any unexpected failure restores the cursor and clears the form through supLimpaForm.
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supLimpaForm(Me)
        End Try
    End Sub
    ''' <summary>
    ''' Rows not yet validated hold Nothing and leave Value untouched, so the cell shows whatever
    ''' the grid already has.
    ''' </summary>
    Private Sub trgRelacao_Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String) Handles trgRelacao.Fetch
        If _dtoProcessos(Row) Is Nothing Then
            Exit Sub
        End If
        Select Case Col
            Case 1
                Value = _dtoProcessos(Row).Codigo
            Case 2
                Value = NumeroDistribuicao(If(IsNothing6(_dtoProcessos(Row).NrDistribuicao), "", _dtoProcessos(Row).NrDistribuicao))
            Case 3
                Value = If(_dtoProcessos(Row).Pessoas.Where(Function(x) x.Principal).Select(Function(x) x.Nome).LastOrDefault, "")
        End Select
    End Sub
    ''' <summary>
    ''' Keeps the array in step with the grid after a row deletion.
    ''' </summary>
    Private Sub trgRelacao_RowDelete(ByVal Row As Integer) Handles trgRelacao.RowDelete
        ExcluiLinhaRelacao()
    End Sub
    ''' <summary>
    ''' Adds a Nothing slot so the new grid row has a matching array element.
    ''' </summary>
    Private Sub trgRelacao_RowInsert(ByVal Row As Integer) Handles trgRelacao.RowInsert
        IncluiNovaLinhaRelacao()
    End Sub
    Private Sub trgDadosGerais_RowChange() Handles trgDadosGerais.RowChange
    End Sub
End Class
