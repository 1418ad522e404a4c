' Lets the user filter judicial processes by code range and inclusion date, list the ones waiting
' for an initial or an intermediate petition, tick rows, and send the ticked ones through the
' integration controller. Switching to the Processos tab runs the query. The query fills two
' parallel 1-based arrays, one with row data and one with Sim/Não flags; the grid reads them
' through Fetch and writes the flags back through CellValidate. The last applied filter and
' operation type are cached in form fields, so the query reruns only when one of them changes.
' After sending, the codes handled go as one space-separated string to the AR and PC updates of
' the certidão controller. On intermediate rows, grid buttons attach files, discard a petition
' inside a database transaction, or open the stored document.
Option Explicit On

#Region "Imports"
Imports System.Diagnostics
Imports IXRORA.Controlador
Imports IXRORA.Dominio
Imports TorravoUtils = TORRAVO.Utils
#End Region

Partial Friend Class frmIntegraProcSAJ

#Region "Declarations"
    ''' <summary>
    ''' Row data for the grid. Index 0 is an empty placeholder, so grid row n maps to index n, and
    ''' UBound equals the number of loaded rows.
    ''' </summary>
    Dim loctabProcessos() As typSAJProcesso
    ''' <summary>
    ''' Selection flag per row, parallel to loctabProcessos and indexed the same way. Each entry is
    ''' "Sim" or "Não". Only entries equal to "Sim" are sent by cmdIntegra_Click.
    ''' </summary>
    Dim locProcessar() As String
    ''' <summary>
    ''' Cached filter from the last load. -1 and "SemData" are sentinels that no computed filter
    ''' value equals, so the first switch to the Processos tab always reloads.
    ''' </summary>
    Dim loccdProcessoInicial As Integer
    Dim loccdProcessoFinal As Integer
    Dim locdtInclusaoInicial As String
    Dim locdtInclusaoFinal As String
    ''' <summary>
    ''' Operation type of the last load: 1 for initial petition, 2 for intermediate, -1 before any
    ''' load.
    ''' </summary>
    Dim locinTipoOperacao As Short

    Friend Enum EnumAbas
        Argumentos = 0
        Processos = 1
    End Enum

    Dim _certidaoDividaAtivaControlador As ICertidaoDividaAtivaControlador
    ''' <summary>
    ''' Created on first read when nothing was assigned. The setter lets the form use another
    ''' implementation of the interface.
    ''' </summary>
    Private Property CertidaoDividaAtivaControlador() As ICertidaoDividaAtivaControlador
        Get
            If _certidaoDividaAtivaControlador Is Nothing Then
                _certidaoDividaAtivaControlador = New CertidaoDividaAtivaControlador()
            End If

            Return _certidaoDividaAtivaControlador
        End Get
        Set(ByVal value As ICertidaoDividaAtivaControlador)
            _certidaoDividaAtivaControlador = value
        End Set
    End Property

    Dim _integracaoTgalnovioControlador As IIntegracaoTgalnovioControlador
    ''' <summary>
    ''' Same lazy creation as CertidaoDividaAtivaControlador. It sends the initial and intermediate
    ''' petitions.
    ''' </summary>
    Private Property IntegracaoTgalnovioControlador() As IIntegracaoTgalnovioControlador
        Get
            If _integracaoTgalnovioControlador Is Nothing Then
                _integracaoTgalnovioControlador = New IntegracaoTgalnovioControlador()
            End If

            Return _integracaoTgalnovioControlador
        End Get
        Set(ByVal value As IIntegracaoTgalnovioControlador)
            _integracaoTgalnovioControlador = value
        End Set
    End Property

#End Region

#Region "Methods"
    ''' <summary>
    ''' Sends every row flagged "Sim" using the petition type chosen by the option buttons, then
    ''' shows integrated and error totals. While it runs, the form is disabled and the cursor shows
    ''' an hourglass.
    ''' </summary>
    Private Sub cmdIntegra_Click() Handles cmdIntegra.Click

        Dim locQtd As Integer
        Dim locCont As Short
        ' Counters for the final message. A row counts as an error when document generation fails,
        ' or when it was attempted but the controller returned False.
        Dim locQtdIntegrado As Integer = 0
        Dim locQtdErro As Integer = 0

        Try
            Dim locProcesso As String

            'conta quantos registros foram selecionados
            locQtd = locProcessar.Count(Function(x) x = "Sim")

            If locQtd = 0 Then
                supSMsgBox("Não há processos selecionados para integração.", vbInformation)
                Exit Sub
            End If

            ' Nothing has changed yet when the user answers No, so returning here leaves the form
            ' as it was.
            If supFMsgBox($"Deseja efetuar a integração de {locQtd} processo(s)?", vbQuestion + vbYesNo + vbDefaultButton1, 0) = vbNo Then Exit Sub

            'INICIO DA LOCOMOTIVA
            pgbIntegracao.Min = 0
            ' One step per selected row plus one final step after the loop. For example, 3
            ' selected rows give Max 4: the loop raises Value to 3 and the step after the loop
            ' brings it to 4.
            pgbIntegracao.Max = locQtd + 1
            pgbIntegracao.Value = 0

            Screen6.MousePointer = vbHourglass

            Me.Enabled = False

            ' locQtd is reused from here on. It now counts the rows actually attempted, which
            ' excludes initial petitions whose document could not be generated.
            locQtd = 0
            locProcesso = String.Empty

            'cria o objeto watchdog para avaliacao de tempo
            Dim swDog As New Stopwatch

            ' Starts at 1 because index 0 of the arrays is the placeholder slot.
            For locCont = 1 To UBound(locProcessar)
                If locProcessar(locCont) = "Sim" Then
                    swDog.Start()

                    'caso a opcao seja peticao inicial
                    If optPetInicial.Value = True Then
                        'gera o documento
                        If funGeraDocumentosSAJ(loctabProcessos(locCont).cdProcesso) Then
                            ' Codes accumulate with a leading space, for example " 101 205". This
                            ' string is what the AR and PC updates receive after the loop.
                            locProcesso = locProcesso & " " & CStr(loctabProcessos(locCont).cdProcesso)
                            locQtd = locQtd + 1
                            If IntegracaoTgalnovioControlador.EnviarPeticaoInicial(loctabProcessos(locCont).cdProcesso) Then
                                locQtdIntegrado = locQtdIntegrado + 1
                            End If
                            ' Appends the process code, the elapsed stopwatch time and the
                            ' server's clock time to logpc.txt in the application folder. The
                            ' reset that follows makes the next successful process timed from its
                            ' own start.
                            TorravoUtils.LogHelper.Add($"{App6.Path}\logpc.txt", "tempo: " & CStr(loctabProcessos(locCont).cdProcesso) & " - " & swDog.Elapsed.ToString & " - " & funRetornaDataHoraServidor.ToShortTimeString)
                            swDog.Reset()
                        Else
                            locQtdErro = locQtdErro + 1
                        End If
                    ElseIf optPetIntermediaria.Value = True Then
                        locProcesso = locProcesso & " " & CStr(loctabProcessos(locCont).cdProcesso)
                        locQtd = locQtd + 1
                        ' Intermediate petitions are sent by their cdPetIntermediariaSAJ, not by
                        ' process code, and no document is generated first.
                        If IntegracaoTgalnovioControlador.EnviarPeticaoIntermediaria(loctabProcessos(locCont).cdPetIntermediariaSAJ) Then
                            locQtdIntegrado = locQtdIntegrado + 1
                        End If
                    End If

                    pgbIntegracao.Value += 1
                End If
            Next

            'totaliza os processos que nao foram integrados e que estao com erro
            locQtdErro = locQtdErro + (locQtd - locQtdIntegrado)

            pgbIntegracao.Value += 1

            ' Each update runs on a thread-pool task, and Wait blocks until it finishes. AR
            ' therefore completes before PC starts, and both complete before the form is
            ' re-enabled.
            Task.Run(Sub() CertidaoDividaAtivaControlador.AtualizaAR(locProcesso)).Wait()
            Task.Run(Sub() CertidaoDividaAtivaControlador.AtualizaPC(locProcesso)).Wait()

            Me.Enabled = True
            Screen6.MousePointer = vbDefault

            'FINALIZA A LOCOMOTIVA
            supSMsgBox($"Processos integrados: {locQtdIntegrado}.{Environment.NewLine}Processos com erro: {locQtdErro}.", vbInformation)

            ' The form is cleared after a successful run, so the grid no longer shows the rows
            ' just sent.
            supLimpaForm(Me)

        Catch ex As Exception
            Me.Enabled = True
            Screen6.MousePointer = vbDefault

            ' A result of 2 clears the form. The form and the cursor are restored here because the
            ' normal path that restores them was skipped.
            If supVerificaErro(Err) = 2 Then
                supLimpaForm(Me)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Atualiza os dados das petições com o 
    ''' foi enviado para o Tgalnovio de Jusstiça
    ''' </summary>
    ''' <param name="processo">número do processo (pode ter mais de um processo)</param>
    ''' <remarks></remarks>
    Private Sub AtualizaDados(processo As String)

        ' Runs the same two updates, in the same order, as the tasks in cmdIntegra_Click, but on
        ' the calling thread.
        CertidaoDividaAtivaControlador.AtualizaAR(processo)
        CertidaoDividaAtivaControlador.AtualizaPC(processo)

    End Sub

    ''' <summary>
    ''' Sets every flag to "Sim" or every flag to "Não". The button caption serves as the current
    ''' state and is flipped after the loop.
    ''' </summary>
    Private Sub cmdTodos_Click() Handles cmdTodos.Click

        On Error GoTo Err_cmdTodos_Click

        Dim locCont As Short

        ' UBound of 0 means only the placeholder slot exists, so no rows are loaded.
        If UBound(locProcessar) <= 0 Then Exit Sub

        'verifica se é para marcar todos / desmarcar todos
        For locCont = 1 To UBound(locProcessar)
            If cmdTodos.Caption = "Marcar todos" Then
                locProcessar(locCont) = "Sim"
            Else
                locProcessar(locCont) = "Não"
            End If
        Next

        If cmdTodos.Caption = "Marcar todos" Then
            cmdTodos.Caption = "Desmarcar todos"
        Else
            cmdTodos.Caption = "Marcar todos"
        End If

        ' Redraws the grid, which reads the new flags back through trgProcessos_Fetch.
        trgProcessos.Refresh(0)

        Exit Sub

Err_cmdTodos_Click:
        Screen6.MousePointer = vbDefault

        ' In the error handlers of this form, a result of 1 makes Resume retry the statement that
        ' failed, and 2 clears the form. Any other result just leaves the procedure.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    Private Sub Form_Load()

        On Error GoTo Err_Form_Load

        supAtribuiPermissaoBotoes(Me)

        subPoeHelpContexIdObjetos(Me)

        supTornaLabelTransparente(Me)

        supCentralizaForm(Me)

        ' Sentinels so that the first visit to the Processos tab sees a changed filter and loads
        ' data. Sentinels, not zeros, because 0 and "" are what an empty filter produces.
        loccdProcessoInicial = -1
        loccdProcessoFinal = -1
        locdtInclusaoInicial = "SemData"
        locdtInclusaoFinal = "SemData"
        locinTipoOperacao = -1

        Exit Sub

Err_Form_Load:
        Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    Private Sub mskcdProcessoFinal_ClickButton() Handles mskcdProcessoFinal.ButtonClick

        On Error GoTo Err_mskcdProcessoFinal_ClickButton

        ' The lookup's choice is read from glbItemSelect after the call. When it is empty, nothing
        ' was chosen and focus goes back to the field.
        funConsultaTabela("Pessoa_Processo")

        If Not IsNothing(glbItemSelect) AndAlso Not String.IsNullOrEmpty(glbItemSelect) Then
            mskcdProcessoFinal.Text = glbItemSelect
            ' Tab moves focus past the field once a value has been filled in from the lookup.
            SendKeys("{TAB}", False)
        Else
            supVoltaCampo(mskcdProcessoFinal)
        End If

        Exit Sub

Err_mskcdProcessoFinal_ClickButton:
        Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    Private Sub mskcdProcessoFinal_Enter() Handles mskcdProcessoFinal.Enter

        tabDados.Tab = EnumAbas.Argumentos

        ' Entering the final field with only the initial one filled copies the initial value, so a
        ' single code such as 150 becomes the range 150 to 150.
        If mskcdProcessoInicial.Text <> "" And mskcdProcessoFinal.Text = "" Then mskcdProcessoFinal.Text = mskcdProcessoInicial.Text

    End Sub


    Private Sub mskcdProcessoInicial_ClickButton() Handles mskcdProcessoInicial.ButtonClick

        On Error GoTo Err_mskcdProcessoInicial_ClickButton

        ' Same lookup flow as the final-code button, applied to the initial field.
        funConsultaTabela("Pessoa_Processo")

        If Not IsNothing(glbItemSelect) AndAlso Not String.IsNullOrEmpty(glbItemSelect) Then
            mskcdProcessoInicial.Text = glbItemSelect
            SendKeys("{TAB}", False)
        Else
            supVoltaCampo(mskcdProcessoInicial)
        End If

        Exit Sub

Err_mskcdProcessoInicial_ClickButton:
        Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub


    Private Sub mskcdProcessoInicial_Enter() Handles mskcdProcessoInicial.Enter

        tabDados.Tab = EnumAbas.Argumentos

        ' Mirror of the final field's Enter handler: an empty initial field takes the final value.
        If mskcdProcessoInicial.Text = "" And mskcdProcessoFinal.Text <> "" Then mskcdProcessoInicial.Text = mskcdProcessoFinal.Text

    End Sub


    Private Sub mskdtInclusaoFinal_Enter() Handles mskdtInclusaoFinal.Enter

        tabDados.Tab = EnumAbas.Argumentos

        ' Same copying as the code fields, so one date typed in either field becomes a one-day
        ' range.
        If mskdtInclusaoInicial.Text <> "" And mskdtInclusaoFinal.Text = "" Then mskdtInclusaoFinal.Text = mskdtInclusaoInicial.Text

    End Sub


    Private Sub mskdtInclusaoInicial_Enter() Handles mskdtInclusaoInicial.Enter

        tabDados.Tab = EnumAbas.Argumentos

        If mskdtInclusaoInicial.Text = "" And mskdtInclusaoFinal.Text <> "" Then mskdtInclusaoInicial.Text = mskdtInclusaoFinal.Text

    End Sub

    ''' <summary>
    ''' Puts the form back into its Form_Load state: the same sentinels, empty arrays holding only
    ''' the placeholder, an empty grid, and the attach/discard/view columns hidden.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

        On Error GoTo Err_sbbButtonBar_Limpa

        Me.Enabled = True
        Screen6.MousePointer = vbDefault

        mskcdProcessoInicial.Clear()
        mskcdProcessoFinal.Clear()
        mskdtInclusaoInicial.Clear()
        mskdtInclusaoFinal.Clear()

        ' ReDim to 0 leaves just the placeholder slot, so every UBound check treats the list as
        ' empty.
        ReDim loctabProcessos(0)
        ReDim locProcessar(0)
        trgProcessos.Clear()

        loccdProcessoInicial = -1
        loccdProcessoFinal = -1
        locdtInclusaoInicial = "SemData"
        locdtInclusaoFinal = "SemData"
        locinTipoOperacao = -1

        cmdTodos.Caption = "Marcar todos"

        pgbIntegracao.Min = 0
        pgbIntegracao.Max = 100
        pgbIntegracao.Value = 0

        ' Columns 2 to 4 are the attach, discard and view buttons handled in
        ' trgProcessos_ClickOnPoint, which apply only to intermediate petitions.
        trgProcessos.ColumnVisible(2) = False
        trgProcessos.ColumnVisible(3) = False
        trgProcessos.ColumnVisible(4) = False

        tabDados.Tab = EnumAbas.Argumentos
        supVoltaCampo(optPetInicial)

        Exit Sub

Err_sbbButtonBar_Limpa:
        Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Does work only when the Processos tab becomes active. It then compares the current filter
    ''' with the cached one and reloads only when they differ.
    ''' </summary>
    Private Sub tabDados_Click(ByRef PreviousTab As Short) Handles tabDados.Click

        On Error GoTo Err_tabDados_Click

        Dim locProcessoI As Integer
        Dim locProcessoF As Integer
        Dim locdtInclusaoI As String = ""
        Dim locdtInclusaoF As String = ""
        Dim locTipoOperacao As Short

        If tabDados.Tab = EnumAbas.Processos Then
            'verifica se algum filtro foi alterado
            locProcessoI = If(mskcdProcessoInicial.Text <> "", Val(mskcdProcessoInicial.Text), 0)
            locProcessoF = If(mskcdProcessoFinal.Text <> "", Val(mskcdProcessoFinal.Text), 0)
            locdtInclusaoI = If(mskdtInclusaoInicial.Text <> "", mskdtInclusaoInicial.Text, "")
            locdtInclusaoF = If(mskdtInclusaoFinal.Text <> "", mskdtInclusaoFinal.Text, "")

            If optPetInicial.Value = True Then
                ' Option values map to 1 for initial petition and 2 for intermediate. Changing
                ' only the option still counts as a changed filter.
                locTipoOperacao = 1
            Else
                locTipoOperacao = 2
            End If

            'verifica se algum filtro foi alterado
            If locProcessoI = loccdProcessoInicial And _
               locProcessoF = loccdProcessoFinal And _
               locdtInclusaoI = locdtInclusaoInicial And _
               locdtInclusaoF = locdtInclusaoFinal And _
               locTipoOperacao = locinTipoOperacao Then

                ' Unchanged filter and type: the current grid and its Sim/Não flags stay as they
                ' are.
                Exit Sub

            End If

            'Vê se não foi preenchido nenhum filtro
            If mskcdProcessoInicial.Text = "" And _
               mskcdProcessoFinal.Text = "" And _
               mskdtInclusaoInicial.Text = "" And _
               mskdtInclusaoFinal.Text = "" Then

                ' The cached filter is set to "no filter" here, with the operation type.
                loccdProcessoInicial = 0
                loccdProcessoFinal = 0
                locdtInclusaoInicial = ""
                locdtInclusaoFinal = ""
                locinTipoOperacao = locTipoOperacao

                ' No filter means the query returns every pending process. The user must confirm,
                ' and a No clears the form instead of loading.
                If supFMsgBox("ATENÇÃO! A consulta de Processos sem nenhum Filtro implicará na busca de todos os processos não integrados, podendo ocasionar lentidão no sistema. Confirma?", _
                              vbYesNo + vbQuestion, 0) = vbYes Then
                    ReDim loctabProcessos(0)
                    ReDim locProcessar(0)
                    trgProcessos.Clear()
                    subCarregarDados()
                Else
                    supLimpaForm(Me)
                End If

                Exit Sub
            End If

            ' Both validators must pass before the cache is updated. If they fail, the next tab
            ' switch compares against the old cache and tries again.
            If Not funValidaCamposProcesso() Then Exit Sub
            If Not funValidaCamposDataInclusao() Then Exit Sub

            loccdProcessoInicial = locProcessoI
            loccdProcessoFinal = locProcessoF
            locdtInclusaoInicial = locdtInclusaoI
            locdtInclusaoFinal = locdtInclusaoF
            locinTipoOperacao = locTipoOperacao

            ' Clears the previous results before the reload, so the grid never shows rows from an
            ' old filter.
            ReDim loctabProcessos(0)
            ReDim locProcessar(0)
            trgProcessos.Clear()

            subCarregarDados()

        End If

        Exit Sub

Err_tabDados_Click:
        Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Returns True when the code range is empty, or when both ends are filled and initial ≤ final.
    ''' For example, 300 and 200 show a message and return False. An initial value that is filled
    ''' while supCampoPreenchidoTab rejects the final field also returns False.
    ''' </summary>
    Private Function funValidaCamposProcesso() As Boolean

        funValidaCamposProcesso = False

        If mskcdProcessoInicial.Text = "" OrElse supCampoPreenchidoTab(mskcdProcessoFinal, tabDados, EnumAbas.Argumentos) Then
            If mskcdProcessoFinal.Text <> "" Then
                If Not supCampoPreenchidoTab(mskcdProcessoInicial, tabDados, EnumAbas.Argumentos) Then
                    Exit Function
                Else
                    ' Val compares the codes numerically, so "90" is lower than "100" even though
                    ' it sorts after it as text.
                    If Val(mskcdProcessoInicial.Text) > Val(mskcdProcessoFinal.Text) Then
                        supSMsgBox("Processo inicial não pode ser maior que processo final.", vbExclamation)
                        supVoltaCampo(mskcdProcessoInicial)
                        Exit Function
                    End If
                End If
            End If

            funValidaCamposProcesso = True
        End If

    End Function

    ''' <summary>
    ''' Same structure as funValidaCamposProcesso for the date range. Both dates must also be valid
    ''' dates, not later than now, and initial ≤ final.
    ''' </summary>
    Private Function funValidaCamposDataInclusao() As Boolean

        funValidaCamposDataInclusao = False

        If mskdtInclusaoInicial.Text = "" OrElse supCampoPreenchidoTab(mskdtInclusaoFinal, tabDados, EnumAbas.Argumentos) Then
            If mskdtInclusaoFinal.Text <> "" Then
                If Not supCampoPreenchidoTab(mskdtInclusaoInicial, tabDados, EnumAbas.Argumentos) Then
                    Exit Function
                Else
                    If Not supValidaData(mskdtInclusaoInicial, Nothing) Then
                        Exit Function
                    End If

                    If Not supValidaData(mskdtInclusaoFinal, Nothing) Then
                        Exit Function
                    End If

                    ' Both dates are checked against Now, the client clock, before the order check
                    ' below.
                    If CDate(mskdtInclusaoInicial.Text) > Now Then
                        supSMsgBox("Data inicial maior que data corrente.", vbExclamation)
                        supVoltaCampo(mskdtInclusaoInicial)
                        Exit Function
                    End If

                    If CDate(mskdtInclusaoFinal.Text) > Now Then
                        supSMsgBox("Data final maior que data corrente.", vbExclamation)
                        supVoltaCampo(mskdtInclusaoFinal)
                        Exit Function
                    End If

                    If CDate(mskdtInclusaoInicial.Text) > CDate(mskdtInclusaoFinal.Text) Then
                        supSMsgBox("Data inicial maior que data final " & mskdtInclusaoFinal.Text & ".", vbExclamation)
                        supVoltaCampo(mskdtInclusaoInicial)
                        Exit Function
                    End If
                End If
            End If

            funValidaCamposDataInclusao = True
        End If

    End Function

    ''' <summary>
    ''' The option buttons decide which list loads and whether the button columns 2 to 4 are shown.
    ''' </summary>
    Private Sub subCarregarDados()

        If optPetInicial.Value Then
            trgProcessos.ColumnVisible(2) = False
            trgProcessos.ColumnVisible(3) = False
            trgProcessos.ColumnVisible(4) = False
            subCarregaPeticaoInicial()
        End If

        If optPetIntermediaria.Value Then
            trgProcessos.ColumnVisible(2) = True
            trgProcessos.ColumnVisible(3) = True
            trgProcessos.ColumnVisible(4) = True
            subCarregaPeticaoIntermediaria()
        End If

    End Sub

    ''' <summary>
    ''' Loads processes with no distribution number yet, one row per process. DISTINCT together with
    ''' the filter on the principal party keeps the result to one row for each process and defendant
    ''' pair.
    ''' </summary>
    Private Sub subCarregaPeticaoInicial()

        ' CertidaoDividaAtivaSituacao has no INTEGRADA: a CDA already sent to the court is Ajuizada,
        ' so the lists below leave out processes whose CDAs are all Ajuizada.
        'carrega peticao inicial
        glbSQL = $"SELECT DISTINCT PRC.cdProcesso, PRC.dtInclusao, PRC.nrPasta, REU.nmPessoa nmReu
                    FROM Processo PRC
                    INNER JOIN PessoaProcesso PP ON PP.cdProcesso = PRC.cdProcesso
                    INNER JOIN Pessoa REU ON REU.cdPessoa = PP.cdPessoa
                    WHERE PRC.inNatureza = 'J'
                    AND PRC.nrDistribuicao IS NULL AND PRC.inSituacaoProcesso <> 'B'
                    AND (PRC.inRejeitadoTJ IS NULL OR PRC.inRejeitadoTJ <> 'N')
                    AND PP.inTipoPessoa IN (2,15)
                    AND PP.inPrincipalPessoa = 'S'
	                AND (NOT EXISTS (SELECT 1 FROM CERTIDAO_DIVIDA_ATIVA_PROCESSO CDAP
					                WHERE CDAP.ID_PROCESSO_CDPROCESSO = PRC.cdProcesso)
		                OR EXISTS (SELECT 1 FROM CERTIDAO_DIVIDA_ATIVA_PROCESSO CDAP
					                INNER JOIN CERTIDAO_DIVIDA_ATIVA CDA ON
					                CDAP.ID_CERTIDAO_DIVIDA_ATIVA = CDA.ID
					                WHERE CDAP.ID_PROCESSO_CDPROCESSO = PRC.cdProcesso
					                AND CDA.SITUACAO NOT IN ({CertidaoDividaAtivaSituacao.Ajuizada.GetValue})))"

        ' The code range applies when either end is above 0. The validators and the Enter handlers
        ' keep both ends filled whenever either one is.
        If loccdProcessoInicial > 0 Or loccdProcessoFinal > 0 Then
            glbSQL = glbSQL & $" AND PRC.cdProcesso BETWEEN {loccdProcessoInicial} AND {loccdProcessoFinal}"
        End If

        If locdtInclusaoInicial <> "" And locdtInclusaoFinal <> "" Then
            ' CAST to DATE drops the time of day, so a process included late on the final date
            ' still matches. The dates are reformatted to YYYY-MM-DD for the query.
            glbSQL = glbSQL & $" And CAST(PRC.dtInclusao AS DATE) BETWEEN '{Format6(locdtInclusaoInicial, "YYYY-MM-DD")}' AND '{Format6(locdtInclusaoFinal, "YYYY-MM-DD")}'"
        End If

        glbSQL = glbSQL & " ORDER BY PRC.cdProcesso"

        If supConsultaSQL(glbSQL, 512, glbDataBaseODBC, glbSnapShot) Then
            ' An empty result shows a message and clears the form instead of leaving an empty
            ' grid.
            If glbSnapShot.EOF Then
                supSMsgBox("Nenhum processo encontrado para os filtros de busca informados.", vbInformation)
                supLimpaForm(Me)
            Else
                ReDim loctabProcessos(0)
                ReDim locProcessar(0)
                glbSnapShot.MoveFirst()
                Do While Not glbSnapShot.EOF
                    ' Both arrays grow together by one slot per record, and each new row starts
                    ' unticked. For 3 records the arrays end with indices 0 to 3, and Rows is set
                    ' to 3.
                    ReDim Preserve locProcessar(UBound(locProcessar) + 1)
                    locProcessar(UBound(locProcessar)) = "Não"

                    ReDim Preserve loctabProcessos(UBound(loctabProcessos) + 1)
                    loctabProcessos(UBound(loctabProcessos)).cdProcesso = CInt(glbSnapShot("cdProcesso").Value)
                    loctabProcessos(UBound(loctabProcessos)).dtInclusao = Format6(glbSnapShot("dtInclusao").Value, "DD/MM/YYYY")
                    ' Null nrPasta and nmReu become "" so the grid's Fetch can trim them without
                    ' error.
                    loctabProcessos(UBound(loctabProcessos)).nrPasta = CStr(If(IsNull(glbSnapShot("nrPasta")), "", glbSnapShot("nrPasta").Value))
                    loctabProcessos(UBound(loctabProcessos)).nmReu = CStr(If(IsNull(glbSnapShot("nmReu")), "", glbSnapShot("nmReu").Value))

                    glbSnapShot.MoveNext()
                Loop
                trgProcessos.Rows = UBound(loctabProcessos)
                trgProcessos.Refresh(0)
                trgProcessos.RowIndex = 1
                glbSnapShot.Close()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Loads intermediate petitions of processes that already have a distribution number. Because
    ''' nrSequencia is selected, a process with several pending petitions yields one grid row for
    ''' each.
    ''' </summary>
    Private Sub subCarregaPeticaoIntermediaria()

        'carrega peticao intermediaria
        glbSQL = $"SELECT DISTINCT PRC.cdProcesso, DP.nrSequencia, PRC.dtInclusao, PRC.nrPasta, 
                    REU.nmPessoa nmReu, PETINT.cdPetIntermediariaSAJ, DP.dsDocumento 
                    FROM Processo PRC
                    INNER Join PessoaProcesso PP 
                            ON PP.cdProcesso = PRC.cdProcesso 
                    INNER Join Pessoa REU
                            ON REU.cdPessoa = PP.cdPessoa 
                    INNER Join Saj_PetIntermediaria PETINT 
                            ON PETINT.cdProcesso = PRC.cdProcesso 
                    INNER Join DocumentoProcesso DP 
                            ON DP.cdProcesso = PETINT.cdProcesso 
                           And DP.nrSequencia = PETINT.nrSequenciaDoc 
                    WHERE PRC.inNatureza = 'J'
                        And PRC.nrDistribuicao Is Not NULL And PRC.inSituacaoProcesso <> 'B' 
                        And PETINT.cdStatus IN (1,3)
                        AND PP.inTipoPessoa IN (2,15)
                        And PP.inPrincipalPessoa = 'S'
                        AND (NOT EXISTS (SELECT 1 FROM CERTIDAO_DIVIDA_ATIVA_PROCESSO CDAP
					                WHERE CDAP.ID_PROCESSO_CDPROCESSO = PRC.cdProcesso)
		                OR EXISTS (SELECT 1 FROM CERTIDAO_DIVIDA_ATIVA_PROCESSO CDAP
					                INNER JOIN CERTIDAO_DIVIDA_ATIVA CDA ON
					                CDAP.ID_CERTIDAO_DIVIDA_ATIVA = CDA.ID
					                WHERE CDAP.ID_PROCESSO_CDPROCESSO = PRC.cdProcesso
					                AND CDA.SITUACAO NOT IN ({CertidaoDividaAtivaSituacao.Ajuizada.GetValue})))"

        ' Same range and date filters as the initial-petition query, appended in the same way.
        If loccdProcessoInicial > 0 Or loccdProcessoFinal > 0 Then
            glbSQL = glbSQL & $" AND PRC.cdProcesso BETWEEN {loccdProcessoInicial} AND {loccdProcessoFinal}"
        End If

        If locdtInclusaoInicial <> "" And locdtInclusaoFinal <> "" Then
            glbSQL = glbSQL & $" And CAST(PRC.dtInclusao AS DATE) BETWEEN '{Format6(locdtInclusaoInicial, "YYYY-MM-DD")}' AND '{Format6(locdtInclusaoFinal, "YYYY-MM-DD")}'"
        End If

        glbSQL = glbSQL & " ORDER BY PRC.cdProcesso"

        If supConsultaSQL(glbSQL, 512, glbDataBaseODBC, glbSnapShot) Then
            If glbSnapShot.EOF Then
                supSMsgBox("Nenhum processo encontrado para os filtros de busca informados.", vbInformation)
                supLimpaForm(Me)
            Else
                ReDim loctabProcessos(0)
                ReDim locProcessar(0)
                glbSnapShot.MoveFirst()
                Do While Not glbSnapShot.EOF
                    ReDim Preserve locProcessar(UBound(locProcessar) + 1)
                    locProcessar(UBound(locProcessar)) = "Não"

                    ReDim Preserve loctabProcessos(UBound(loctabProcessos) + 1)
                    loctabProcessos(UBound(loctabProcessos)).cdProcesso = CInt(glbSnapShot("cdProcesso").Value)
                    loctabProcessos(UBound(loctabProcessos)).dtInclusao = Format6(glbSnapShot("dtInclusao").Value, "DD/MM/YYYY")
                    loctabProcessos(UBound(loctabProcessos)).nrPasta = CStr(If(IsNull(glbSnapShot("nrPasta")), "", glbSnapShot("nrPasta").Value))
                    loctabProcessos(UBound(loctabProcessos)).nmReu = CStr(If(IsNull(glbSnapShot("nmReu")), "", glbSnapShot("nmReu").Value))
                    ' A null cdPetIntermediariaSAJ becomes 0. The send and discard actions use
                    ' this value to identify the petition.
                    loctabProcessos(UBound(loctabProcessos)).cdPetIntermediariaSAJ = CLng(If(IsNull(glbSnapShot("cdPetIntermediariaSAJ")), 0, glbSnapShot("cdPetIntermediariaSAJ").Value))
                    loctabProcessos(UBound(loctabProcessos)).dsDocumento = CStr(If(IsNull(glbSnapShot("dsDocumento")), "", glbSnapShot("dsDocumento").Value))
                    ' Kept so the view button can find the document by process and sequence.
                    loctabProcessos(UBound(loctabProcessos)).nrSequenciaDocumentoProcesso = CInt(glbSnapShot("nrSequencia").Value)

                    glbSnapShot.MoveNext()
                Loop
                trgProcessos.Rows = UBound(loctabProcessos)
                trgProcessos.Refresh(0)
                trgProcessos.RowIndex = 1
                glbSnapShot.Close()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Row indexes the arrays directly, because grid rows and array indices are both 1-based.
    ''' Column numbers follow the layout in trgProcessos_Fetch.
    ''' </summary>
    Private Sub trgProcessos_ClickOnPoint(ByVal Row As Integer, ByVal col As Short, ByVal Botao As Short, ByRef Cancel As Boolean) Handles trgProcessos.ClickOnPoint

        On Error GoTo Err_trgProcessos_ClickOnPoint

        Select Case col
            Case 2 'anexar
                frmAnexoPetIntermediaria.Carrega(CInt(Trim(CStr(loctabProcessos(Row).cdProcesso))), CInt(Trim(CStr(loctabProcessos(Row).cdPetIntermediariaSAJ))))
            Case 3 'descartar
                If supFMsgBox("Deseja descartar a petição " & CStr(loctabProcessos(Row).dsDocumento) & ". Confirma?", vbQuestion + vbYesNo, 0) = vbYes Then
                    If funDescartaPeticao(CInt(loctabProcessos(Row).cdPetIntermediariaSAJ)) Then
                        supSMsgBox("Petição Intermediária descartada com sucesso.", vbInformation)
                        ' After a successful discard, the intermediate list is reloaded with the
                        ' cached filter, so the discarded petition's row is gone from the grid.
                        subCarregaPeticaoIntermediaria()
                    Else
                        supSMsgBox("Ocorreu erro na operação.", vbInformation)
                    End If
                End If
            Case 4 'visualizar
                subVisualizaArquivo(CInt(Trim(CStr(loctabProcessos(Row).cdProcesso))), CInt(Trim(CStr(loctabProcessos(Row).nrSequenciaDocumentoProcesso))))
        End Select

        Exit Sub

Err_trgProcessos_ClickOnPoint:
        Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Descarta uma petição selecionada do SAJ
    ''' </summary>
    ''' <param name="parcdPetIntermediariaSAJ">id da petição do SAJ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function funDescartaPeticao(parcdPetIntermediariaSAJ As Integer) As Boolean

        ' If no DocumentoProcesso row is found, these stay 0, and the inconsistency delete below
        ' runs with process 0 and sequence 0.
        Dim locProcesso As Double = 0
        Dim locSequencia As Short = 0
        funDescartaPeticao = False

        ' The status update and both deletes share one transaction. Every GoTo to the label below
        ' rolls all of them back.
        supBeginTrans()

        'atualiza o status da petição
        glbSQL = "UPDATE saj_PetIntermediaria SET cdStatus = 4 "
        glbSQL = glbSQL & " WHERE cdPetIntermediariaSAJ = " & parcdPetIntermediariaSAJ
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo Err_funDescartaPeticao

        'pesquisa o processo e a sequencia na tabela DocumentoProcesso
        glbSQL = "SELECT cdProcesso, nrSequencia FROM DocumentoProcesso where cdPetIntermediariaSAJ = " & parcdPetIntermediariaSAJ
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then GoTo Err_funDescartaPeticao

        ' Only the first matching document row is read. The DELETE that follows, however, removes
        ' every row with this cdPetIntermediariaSAJ.
        If Not glbSnapShot.EOF Then
            'recupera o número do processo
            locProcesso = CDbl(glbSnapShot("cdProcesso").Value)
            locSequencia = CShort(glbSnapShot("nrSequencia").Value)

            'exclui a petição gerada da tabela DocumentoProcesso
            glbSQL = "DELETE FROM DocumentoProcesso WHERE cdPetIntermediariaSAJ = " & parcdPetIntermediariaSAJ
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then GoTo Err_funDescartaPeticao
        End If

        'exclui as inconsistencias ocorridas para o processo
        glbSQL = "DELETE FROM InconsistenciaIntegracaoSAJ " & _
                        "WHERE cdProcesso = " & locProcesso
        glbSQL = glbSQL & "AND nrSequenciaDocumentoProcesso = " & locSequencia


        ' Commit and a True result are reached only through this branch. Every other path falls
        ' through to the label and rolls back, and the function returns False.
        If (Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma)) = 0 Then
            supCommitTrans()
            funDescartaPeticao = True
            Exit Function
        End If

Err_funDescartaPeticao:
        supRollback()

    End Function

    ''' <summary>
    ''' Writes the stored attachment of the given process and sequence to a per-user temporary file,
    ''' then opens that file. While it runs, the cursor shows an hourglass.
    ''' </summary>
    Private Sub subVisualizaArquivo(parcdProcesso As Integer, parnrSequencia As Integer)

        Dim locnrProcesso As Integer
        Dim locnrSequencia As Integer
        Dim locExtensao As String = ""
        Dim locArquivoWord As String = ""
        Dim locNumArquivo As String = ""
        Dim objImpressao As New LannoLia.clsImpressao

        ' Errors are skipped and execution continues with the next statement, so a failure in any
        ' step below raises no message.
        On Error Resume Next

        Screen6.MousePointer = vbHourglass

        locnrProcesso = parcdProcesso
        locnrSequencia = parnrSequencia
        locExtensao = "pdf"
        ' The name is per user, for example user 42 gets App6.Path\Temp00042Anexo.pdf.
        locArquivoWord = App6.Path & "\Temp" & Format(glbCdUsuario, "00000") & "Anexo." & locExtensao
        ' Opening the file for Output creates it or empties it. funLeArquivoDocumentoAnexo then
        ' fills it with the stored document.
        locNumArquivo = FreeFile()
        FileOpen(CInt(locNumArquivo), locArquivoWord, OpenMode.Output)
        FileClose(CInt(locNumArquivo))

        If funLeArquivoDocumentoAnexo(locArquivoWord, locnrProcesso, locnrSequencia) = False Then
            Screen6.MousePointer = vbDefault
            Exit Sub
        Else
            ' Extensions other than REL and EDC are opened with the application associated with
            ' the file type. REL and EDC go to the report viewer.
            If UCase(locExtensao) <> "REL" And UCase(locExtensao) <> "EDC" Then
                If Not funChamaAplicativoAssociado(Me, locArquivoWord, 0) Then
                    Screen6.MousePointer = vbDefault
                    Exit Sub
                End If
            Else
                objImpressao.NomeArquivo = locArquivoWord
                objImpressao.ApresentaVisualizacaoRelatorio()
                objImpressao = Nothing
            End If
        End If

        Screen6.MousePointer = vbDefault

    End Sub

    ''' <summary>
    ''' The grid calls this for each cell it draws. Column 1 is the Sim/Não flag, columns 2 to 4 are
    ''' blank button cells, and columns 5 to 8 come from loctabProcessos.
    ''' </summary>
    Private Sub trgProcessos_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgProcessos.Fetch

        On Error GoTo Err_trgProcessos_Fetch

        Select Case col
            Case 1
                Value = Trim(locProcessar(Row))
            Case 2, 3, 4
                Value = " "
            Case 5
                Value = Trim(loctabProcessos(Row).cdProcesso)
            Case 6
                Value = Trim(loctabProcessos(Row).dtInclusao)
            Case 7
                Value = Trim(loctabProcessos(Row).nrPasta)
            Case 8
                Value = Trim(loctabProcessos(Row).nmReu)
        End Select

        Exit Sub

Err_trgProcessos_Fetch:
        Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    Private Sub trgProcessos_Enter() Handles trgProcessos.Enter

        ' Focusing the grid switches to the Processos tab, which runs tabDados_Click and its
        ' reload check.
        tabDados.Tab = EnumAbas.Processos

    End Sub

    Private Sub trgProcessos_ValidateCell(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgProcessos.CellValidate
        ' Only column 1 is editable data. Its edited value is written back to locProcessar, where
        ' cmdIntegra_Click and cmdTodos_Click read it.
        If col = 1 Then
            locProcessar(Row) = Value
        End If
    End Sub
#End Region

End Class
