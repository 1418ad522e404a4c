' Maintains the andamentos of a Processo, where each andamento is one Andamento row keyed by
' cdProcesso and nrSequencia. The user first picks a process by its code or its distribution
' number. Then the user picks a sequence, which either loads an existing row through MostraDados
' or marks the entry as new in locNovoRegistro. Saving runs inside a transaction. It writes the
' row from the form fields, copies new entries to every process attached by anexação, and each
' write resets Processo.cdFase from the highest sequence and logs the change. Deleting checks the
' same attachment table, logs, deletes and recomputes the fase. Limpa_Form returns the form to the
' start of that sequence of steps.
Imports LannoLia
Imports VBLibrary
Imports VisualBasic6_Support

Friend Class frmAndamento
#Region "Declarações de Variáveis"
    Private snpProcesso As DAORecordset
    ''' <summary>
    ''' Opened by msknrSequencia_Leave with the full row that MostraDados reads, and opened again by
    ''' funAtualizaFaseProcesso for the last-fase query.
    ''' </summary>
    Private snpAndamento As DAORecordset
    ''' <summary>
    ''' Lists the processes attached to the current one. Grava walks them to copy a new andamento,
    ''' and Exclui only tests whether any exist.
    ''' </summary>
    Private snpProcessosJuntados As DAORecordset
    ''' <summary>
    ''' Result of the process lookup in mskProcesso_Leave; every path that passes the EOF test
    ''' closes it before leaving.
    ''' </summary>
    Private snpAchaCodigo As DAORecordset

    ''' <summary>
    ''' Set by msknrSequencia_Leave: True when no Andamento row exists for the typed process and
    ''' sequence. Grava uses it to choose INSERT over UPDATE and to decide whether attached
    ''' processes receive the entry.
    ''' </summary>
    Private locNovoRegistro As Boolean
    Private locMensagem As String
    ''' <summary>
    ''' Holds "INC" or "ALT"; FunEfetuaGravacaoAndamento uses it as the first word of the audit log
    ''' line.
    ''' </summary>
    Private locInAlteracao As String
    Private locSQL As String
    ''' <summary>
    ''' Sequence chosen for the attached process currently being written in Grava's loop.
    ''' </summary>
    Private LocSqProcJuntado As Integer
#End Region

    ''' <summary>
    ''' Grava and the process field's Leave event are wired here with AddHandler, while the other
    ''' events use Handles clauses; without these two lines neither saving nor the process lookup
    ''' would run.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        AddHandler sbbButtonBar.Grava, AddressOf sbbButtonBar_Grava
        AddHandler mskProcesso.Leave, AddressOf mskProcesso_Leave
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        InitializeComponent()
        Me.ObjectIsInitializing = False
    End Sub

    ''' <summary>
    ''' Sorts the process's andamentos by nrSequencia descending, so the first row holds the fase of
    ''' the latest entry, and copies that fase to Processo.cdFase. For example, sequences 1, 2 and 3
    ''' with fases 10, 14 and 12 give cdFase = 12. With no andamento left the fase becomes Null. It
    ''' returns True only when both statements ran, and both callers call it inside their own
    ''' transaction.
    ''' </summary>
    Public Function funAtualizaFaseProcesso(parcdProcesso As Integer) As Boolean
        On Error GoTo TrataErro

        'Pega a ultima fase
        glbSQL = "SELECT cdfase FROM Andamento "
        glbSQL = glbSQL & " WHERE cdProcesso = " & parcdProcesso
        glbSQL = glbSQL & " ORDER BY nrsequencia DESC"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpAndamento) Then Exit Function

        glbSQL = "UPDATE Processo SET "
        ' An empty result, for instance after the only andamento was deleted, takes the Null
        ' branch instead of reading a field from EOF.
        If Not snpAndamento.EOF Then
            glbSQL = glbSQL & " cdFase = " & snpAndamento("cdfase").Value
        Else
            glbSQL = glbSQL & " cdFase = Null"
        End If
        glbSQL = glbSQL & " WHERE "
        glbSQL = glbSQL & " cdProcesso = " & parcdProcesso

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then Exit Function

        snpAndamento.Close()

        funAtualizaFaseProcesso = True
        Exit Function

TrataErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        ' Same handler as in every routine here: result 1 from supVerificaErro retries the failing
        ' statement with Resume, and 2 clears the whole form. Otherwise the routine just ends, so
        ' a function returns its default of False or 0.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Function
    ''' <summary>
    ''' Builds an INSERT when parInclusao is set, or an UPDATE keyed by cdProcesso and nrSequencia,
    ''' always from the current form fields; only the key comes from the parameters, which lets
    ''' Grava reuse it for attached processes. It then refreshes the process fase and writes the log
    ''' line. It returns True only when all three steps succeed, and any False makes Grava roll
    ''' back.
    ''' </summary>
    Private Function FunEfetuaGravacaoAndamento(parInclusao As Boolean, parcdProcesso As Integer, parnrSequencia As Integer) As Boolean

        Dim locRetorno As Boolean = False

        If parInclusao Then

            ' Set before the SQL is built so that the log line written at the end says INC.
            locInAlteracao = "INC"

            glbSQL = "INSERT INTO Andamento ("
            glbSQL = glbSQL & "cdProcesso, "
            glbSQL = glbSQL & "nrSequencia, "
            glbSQL = glbSQL & "cdFase, "
            glbSQL = glbSQL & "dtTerminoFase, "
            glbSQL = glbSQL & "dtInicioFase, "
            glbSQL = glbSQL & "nmDestinoRemessa, "
            glbSQL = glbSQL & "qtPrazofase, "
            glbSQL = glbSQL & "dsTextoFase, "
            glbSQL = glbSQL & "nrMaco, "
            glbSQL = glbSQL & "inTipoarquivamento, "
            glbSQL = glbSQL & "inTipoAto, "
            glbSQL = glbSQL & "dtAtoJuiz, "
            glbSQL = glbSQL & "dsObservacaoFase, "
            glbSQL = glbSQL & "nmSetorServentia, "
            glbSQL = glbSQL & "dtPublicacao, "
            glbSQL = glbSQL & "nrFolhasDO, "
            glbSQL = glbSQL & "dtUltimoMovimento"
            glbSQL = glbSQL & ") "
            glbSQL = glbSQL & "VALUES ("
            glbSQL = glbSQL & parcdProcesso
            glbSQL = glbSQL & ", " & parnrSequencia
            ' cdFase is written unquoted and is never Null, because Grava refuses to save while
            ' mskcdFase is empty.
            glbSQL = glbSQL & ", " & mskcdFase.Text
            ' Dates are written as #MM/DD/YYYY# literals, and an empty field becomes Null.
            glbSQL = glbSQL & ", " & If(mskdtTermino.Text = "", "Null", "#" & VB6Methods.Format6(mskdtTermino.Text, "MM/DD/YYYY", 0, 0) & "# ")
            glbSQL = glbSQL & ", " & If(mskDtInicio.Text = "", "Null", "#" & VB6Methods.Format6(mskDtInicio.Text, "MM/DD/YYYY", 0, 0) & "# ")
            ' Text fields are wrapped in double quotes after supDuplicaAspas and Trim; an empty
            ' field becomes Null.
            glbSQL = glbSQL & ", " & If(mskDestinoRemessa.Text = "", "Null", """" & Trim(supDuplicaAspas(mskDestinoRemessa.Text)) & """")
            ' Numeric fields go in unquoted, taken directly from the field text.
            glbSQL = glbSQL & ", " & If(mskPrazoFase.Text = "", "Null", mskPrazoFase.Text)
            glbSQL = glbSQL & ", " & If(mskdsFase.Text = "", "Null", """" & Trim(supDuplicaAspas(mskdsFase.Text)) & """")
            glbSQL = glbSQL & ", " & If(mskMaco.Text = "", "Null", mskMaco.Text)
            ' Form_Load fills this combo with a blank entry at index 0, Definitivo at 1 and
            ' Provisório at 2. The index itself is stored, so the blank entry becomes Null, and
            ' MostraDados maps 1 and 2 back.
            If cmbTipoArquivamento.ListIndex = 1 Then
                glbSQL = glbSQL & ", " & 1
            ElseIf cmbTipoArquivamento.ListIndex = 2 Then
                glbSQL = glbSQL & ", " & 2
            Else
                glbSQL = glbSQL & ", Null"
            End If
            glbSQL = glbSQL & ", "
            ' The tipo de ato code is the combo index: Sentença sits at index 2 and is stored as
            ' 2, and the blank entry at index 0 is stored as Null.
            If cmbTipoAto.ListIndex = 0 Then
                glbSQL = glbSQL & "Null"
            Else
                glbSQL = glbSQL & cmbTipoAto.ListIndex
            End If
            glbSQL = glbSQL & ", " & If(mskdtAtoJuiz.Text = "", "Null", "#" & VB6Methods.Format6(mskdtAtoJuiz.Text, "MM/DD/YYYY", 0, 0) & "# ")
            glbSQL = glbSQL & ", " & If(mskObsFase.Text = "", "Null", """" & Trim(supDuplicaAspas(mskObsFase.Text)) & """")
            glbSQL = glbSQL & ", " & If(mskSetorServentia.Text = "", "Null", """" & Trim(supDuplicaAspas(mskSetorServentia.Text)) & """")
            glbSQL = glbSQL & ", " & If(mskDtPublicacao.Text = "", "Null", "#" & VB6Methods.Format6(mskDtPublicacao.Text, "MM/DD/YYYY", 0, 0) & "# ")
            glbSQL = glbSQL & ", " & If(msknrflsDiario.Text = "", "Null", msknrflsDiario.Text)
            ' dtUltimoMovimento always receives today's date, on both insert and update.
            glbSQL = glbSQL & ", #" & VB6Methods.Format6(Now, "MM/DD/YYYY", 0, 0) & "# "
            glbSQL = glbSQL & ")"

        Else

            'Alteração
            locInAlteracao = "ALT"

            ' Alteração updates every column from the form, so fields the user cleared overwrite
            ' stored values with Null.
            glbSQL = "UPDATE Andamento SET "
            glbSQL = glbSQL & " cdFase = " & mskcdFase.Text
            glbSQL = glbSQL & ", dtTerminoFase = " & If(mskdtTermino.Text = "", "Null", "#" & VB6Methods.Format6(mskdtTermino.Text, "MM/DD/YYYY", 0, 0) & "# ")
            glbSQL = glbSQL & ", dtInicioFase = " & If(mskDtInicio.Text = "", "Null", "#" & VB6Methods.Format6(mskDtInicio.Text, "MM/DD/YYYY", 0, 0) & "# ")
            glbSQL = glbSQL & ", nmDestinoRemessa = " & If(mskDestinoRemessa.Text = "", "Null", """" & Trim(supDuplicaAspas(mskDestinoRemessa.Text)) & """")
            glbSQL = glbSQL & ", qtPrazofase = " & If(mskPrazoFase.Text = "", "Null", mskPrazoFase.Text)
            glbSQL = glbSQL & ", dsTextofase = " & If(mskdsFase.Text = "", "Null", """" & Trim(supDuplicaAspas(mskdsFase.Text)) & """")
            glbSQL = glbSQL & ", nrMaco = " & If(mskMaco.Text = "", "Null", mskMaco.Text)
            If cmbTipoArquivamento.ListIndex = 1 Then
                glbSQL = glbSQL & ", inTipoArquivamento = " & 1
            ElseIf cmbTipoArquivamento.ListIndex = 2 Then
                glbSQL = glbSQL & ", inTipoArquivamento = " & 2
            Else
                glbSQL = glbSQL & ", inTipoArquivamento = Null"
            End If
            glbSQL = glbSQL & ", inTipoAto = "
            If cmbTipoAto.ListIndex = 0 Then
                glbSQL = glbSQL & "Null"
            Else
                glbSQL = glbSQL & cmbTipoAto.ListIndex
            End If
            glbSQL = glbSQL & ", dtAtoJuiz = " & If(mskdtAtoJuiz.Text = "", "Null", "#" & VB6Methods.Format6(mskdtAtoJuiz.Text, "MM/DD/YYYY", 0, 0) & "# ")
            glbSQL = glbSQL & ", dsObservacaoFase = " & If(mskObsFase.Text = "", "Null", """" & Trim(supDuplicaAspas(mskObsFase.Text)) & """")
            glbSQL = glbSQL & ", nmSetorServentia = " & If(mskSetorServentia.Text = "", "Null", """" & Trim(supDuplicaAspas(mskSetorServentia.Text)) & """")
            glbSQL = glbSQL & ", dtPublicacao = " & If(mskDtPublicacao.Text = "", "Null", "#" & VB6Methods.Format6(mskDtPublicacao.Text, "MM/DD/YYYY", 0, 0) & "# ")
            glbSQL = glbSQL & ", nrFolhasDO = " & If(msknrflsDiario.Text = "", "Null", msknrflsDiario.Text)
            ' As in the insert, the last-movement date is set to today's date on every save.
            glbSQL = glbSQL & ", dtUltimoMovimento = #" & VB6Methods.Format6(Now, "MM/DD/YYYY", 0, 0) & "# "
            glbSQL = glbSQL & " WHERE "
            ' The composite key selects one row; the key fields are locked on the form once a
            ' sequence is loaded.
            glbSQL = glbSQL & "cdProcesso = " & parcdProcesso
            glbSQL = glbSQL & " AND nrsequencia = " & parnrSequencia

        End If

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, _
                             glbDataBaseODBC, TipoRecordset.RECORDSET_DYNASET, glbPlataforma) Then Exit Function

        'Atualiza o ultimo sequencial de andamento do processo.
        If Not funAtualizaFaseProcesso(parcdProcesso) Then
            Exit Function
        End If

        ' Example log line: "INC ANDAMENTO-cdProcesso:123, nrSequencia:4".
        glbSqlLog = locInAlteracao & " ANDAMENTO-cdProcesso:" & Val(parcdProcesso)
        glbSqlLog = glbSqlLog & ", nrSequencia:" & Val(parnrSequencia)

        ' Only a successful log write turns the result True.
        If supLogAtualizacao(mdiPrincipal.mnuManAndamento, glbSqlLog) Then locRetorno = True

        Return locRetorno

    End Function

    ''' <summary>
    ''' Returns one more than the highest nrSequencia of the given process, or 1 when it has none or
    ''' the maximum is Null; for example, a maximum of 7 gives 8. Grava uses it for attached
    ''' processes, while ProxSequencia serves the process shown on the form.
    ''' </summary>
    Private Function FunProxSqProcesso(parNrProcesso As Integer) As Integer

        Dim locSQL As String
        Dim snp As DAORecordset
        'Retorna o proximo sequencial
        FunProxSqProcesso = 1
        locSQL = "SELECT MAX(nrSequencia) as ProxSq FROM Andamento"

        If (Not supCreateRecordset(locSQL & " WHERE CdProcesso = " & Val(parNrProcesso), 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snp)) = 0 Then
            If Not snp.EOF Then
                If Not IsNull(snp("ProxSq")) Then
                    FunProxSqProcesso = snp("ProxSq").Value + 1
                End If
            End If
            snp.Close()
        Else
            ' On this branch the translated error is shown and the function still returns the
            ' initial 1.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End If

    End Function

    ''' <summary>
    ''' Opens the "Pessoa_Processo" list; the chosen value comes back in glbItemSelect. The TAB
    ''' keystroke moves focus on, which fires mskProcesso_Leave to validate the chosen value.
    ''' </summary>
    Private Sub mskProcesso_ClickButton() Handles mskProcesso.ButtonClick
        On Error GoTo TrataErro

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        'Numero de Processo
        funConsultaTabela("Pessoa_Processo")

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskProcesso.Text = CType(glbItemSelect, String)
            SendKeys("{TAB}", False)
        Else
            supVoltaCampo(mskProcesso)
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

TrataErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    Private Sub mskProcesso_Leave()

        On Error GoTo TrataErro

        If Not supValidaCampo(mskProcesso) Then
            Exit Sub
        End If

        If Not supCampoPreenchido(mskProcesso) Then
            Exit Sub
        End If

        ' The process is found by its code or by its distribution number; several matches open
        ' the list. The field is left with the code, which the rest of the form reads.
        glbSQL = "Select cdProcesso from Processo where cdProcesso = " & Val(mskProcesso.Text)
        ' Any double quote in the typed text is doubled so that it stays inside the quoted
        ' literal.
        glbSQL = glbSQL & " OR nrDistribuicao = """ & Replace(mskProcesso.Text, """", """""") & """"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpAchaCodigo) Then Exit Sub

        ' No match: the distribution label is cleared and focus returns to the field.
        If snpAchaCodigo.EOF Then
            snpAchaCodigo.Close()
            lblDistribuicao.Caption = ""
            supSMsgBox("Processo não cadastrado!", vbExclamation + vbOKOnly)
            supVoltaCampo(mskProcesso)
            Exit Sub
        End If

        ' Typed text can match one process by code and another by distribution number. For
        ' example, "123" can match cdProcesso 123 and a process whose nrDistribuicao is "123",
        ' giving 2 rows. The text is then passed through glbItemSelect as the filter of the
        ' "Processo_Distribuicao" list.
        If snpAchaCodigo.RecordCount > 1 Then
            snpAchaCodigo.Close()
            glbItemSelect = mskProcesso.Text
            funConsultaTabela("Processo_Distribuicao")
            If String.IsNullOrEmpty(glbItemSelect) Then
                supVoltaCampo(mskProcesso)
                Exit Sub
            End If
            mskProcesso.Text = Val(CType(glbItemSelect, String))
        Else
            ' Single match: the field is rewritten with the process code.
            mskProcesso.Text = Val(snpAchaCodigo("cdProcesso").Value)
            snpAchaCodigo.Close()
        End If

        ' The label shows the distribution number of the process now held in the field.
        lblDistribuicao.Caption = funProcuraNrDistribuicao(mskProcesso.Text)

        Exit Sub

TrataErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Runs the checks first (permission, required fields, authorization), then writes the typed
    ''' andamento and, when it is new, its copies inside one transaction. Every failure path calls
    ''' supRollback, so the main and attached writes are committed together or not at all.
    ''' </summary>
    Private Sub sbbButtonBar_Grava()

        Dim loccdProcesso As Integer

        On Error GoTo TrataErro

        If Not supPermiteGravacao(Me, False, True) Then
            Exit Sub
        End If

        ' Process, sequence and fase are required: fase is written without a Null fallback, and
        ' the other two form the key.
        If Not supCampoPreenchido(mskProcesso) Then Exit Sub
        If Not supCampoPreenchido(mskNrSequencia) Then Exit Sub
        If Not supCampoPreenchido(mskcdFase) Then Exit Sub

        'Verifica Permissões de Controle
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then
            Exit Sub
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        loccdProcesso = Val(mskProcesso.Text)

        supBeginTrans()

        ' locNovoRegistro was set when the sequence field was left, which decides between insert
        ' and update.
        If Not FunEfetuaGravacaoAndamento(locNovoRegistro, loccdProcesso, Val(mskNrSequencia.Text)) Then
            supRollback()
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        ' A new andamento also goes to the processes attached to this one by anexação, each under
        ' its own next sequence (which is why Exclui refuses a process with anexados).
        If locNovoRegistro Then
            glbSQL = "SELECT CdProcessoJuntado FROM ProcessosJuntados"
            glbSQL = glbSQL & " WHERE CdProcessoPrincipal = " & loccdProcesso
            glbSQL = glbSQL & " AND idTipoJuntada = " & "'" & "AN" & "'"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcessosJuntados) Then
                supRollback()
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            End If

            Do While Not snpProcessosJuntados.EOF
                ' Each attached process receives the next sequence of its own andamentos, read
                ' inside the transaction, together with the form's field values. For example, an
                ' attached process whose andamentos reach 5 gets sequence 6.
                LocSqProcJuntado = FunProxSqProcesso(snpProcessosJuntados("CdProcessoJuntado").Value)
                If Not FunEfetuaGravacaoAndamento(True, snpProcessosJuntados("CdProcessoJuntado").Value, LocSqProcJuntado) Then
                    snpProcessosJuntados.Close()
                    supRollback()
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    Exit Sub
                End If
                snpProcessosJuntados.MoveNext()
            Loop

            snpProcessosJuntados.Close()
        End If

        ' Committed only after the main row and every attached copy were written.
        supCommitTrans()

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' After saving, the form is reset and focus goes back to the process field for the next
        ' entry.
        Limpa_Form()
        supVoltaCampo(mskProcesso)

        Exit Sub

TrataErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Runs the checks first: permission, user confirmation, no anexação, and authorization. It
    ''' then confirms that the row still exists, and inside a transaction writes the log, deletes
    ''' the row and recomputes the process fase; any failure rolls back.
    ''' </summary>
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui

        On Error GoTo TrataErro

        If Not supPermiteExclusao(Me, False, True) Then
            Exit Sub
        End If

        If Not supConfirmaExclusao() Then
            Exit Sub
        End If

        'Verifica se o processo que esta sendo listado esta envolvido em alguma juntada
        glbSQL = "SELECT CdProcessoJuntado FROM ProcessosJuntados"
        glbSQL = glbSQL & " WHERE CdProcessoPrincipal = " & Val(mskProcesso.Text)
        glbSQL = glbSQL & " AND idTipoJuntada = " & "'" & "AN" & "'"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcessosJuntados) Then
            Exit Sub
        End If

        ' Any attached process blocks the deletion, because the entry may have been copied to
        ' those processes when it was saved.
        If Not snpProcessosJuntados.EOF Then
            snpProcessosJuntados.Close()
            supSMsgBox("Exclusão não permitida. " & Chr(13) & "O processo informado está envolvimento em uma juntada por anexação.", vbOKOnly + vbExclamation)
            supVoltaCampo(sbbButtonBar)
            Exit Sub
        End If

        snpProcessosJuntados.Close()

        'Verifica Permissões de Controle
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then
            Exit Sub
        End If

        glbSQL = "Select cdProcesso, nrSequencia from Andamento where"
        glbSQL = glbSQL & " cdProcesso = " & Val(mskProcesso.Text)
        glbSQL = glbSQL & " and nrSequencia = " & mskNrSequencia.Text
        ' A positive result from supCreateRecordset is raised as error 32000 into the handler;
        ' otherwise the query result is read from glbSnapShot.
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then
            Err.Raise(32000)
        End If

        ' No row means it was removed after it was loaded into the form.
        If glbSnapShot.EOF Then
            glbSnapShot.Close()

            supSMsgBox("MXXXX - Registro foi excluído por outro usuário!", vbExclamation)
            Exit Sub

        End If

        glbSnapShot.Close()

        supBeginTrans()

        ' The log line is written before the DELETE; if logging fails, nothing is deleted.
        glbSqlLog = "EXC ANDAMENTO-cdProcesso:" & mskProcesso.Text
        glbSqlLog = glbSqlLog & ", nrSequencia:" & mskNrSequencia.Text

        If Not supLogAtualizacao(mdiPrincipal.mnuManAndamento, glbSqlLog) Then
            supRollback()
            Exit Sub
        End If

        glbSQL = "DELETE FROM Andamento WHERE "
        glbSQL = glbSQL & " cdProcesso = " & Val(mskProcesso.Text)
        glbSQL = glbSQL & " and nrSequencia = " & mskNrSequencia.Text
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            supRollback()
            Exit Sub
        End If

        'Sempre que exluir um andamento ele sera o ultimo, atualiza o processo
        If Not funAtualizaFaseProcesso(mskProcesso.Text) Then
            supRollback()
            Exit Sub
        End If

        supCommitTrans()

        supLimpaForm(Me)
        Exit Sub

TrataErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Resets the form and puts focus on the process field.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

        On Error GoTo TrataErro

        Limpa_Form()

        supVoltaCampo(mskProcesso)

        Exit Sub

TrataErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Returns the next free sequence for the process on the form: the highest nrSequencia plus 1,
    ''' or 1 when the maximum is Null. For example, andamentos 1 to 3 give 4.
    ''' </summary>
    Private Function ProxSequencia() As Integer

        On Error GoTo TrataErro

        Dim locSQL As String

        locSQL = "Select Max(nrSequencia) as MaxnrSequencia from Andamento where cdprocesso = " & Val(mskProcesso.Text)

        ProxSequencia = 1
        ' A positive result is raised as error 32000; the maximum is then read from glbSnapShot.
        If supCreateRecordset(locSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then
            Err.Raise(32000)
        End If

        If Not IsNull(glbSnapShot("MaxnrSequencia")) Then
            ProxSequencia = glbSnapShot("MaxnrSequencia").Value + 1
        End If

        glbSnapShot.Close()

        Exit Function

TrataErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Function

    ''' <summary>
    ''' Sets help IDs, transparent labels and button permissions, centres the form and fills both
    ''' combos. Limpa_Form comes last because it sets ListIndex 0, which needs the items to exist.
    ''' </summary>
    Private Sub Form_Load()
        On Error GoTo TrataErro

        subPoeHelpContexIdObjetos(Me)
        supTornaLabelTransparente(Me)

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        'Verifica as permissões
        supAtribuiPermissaoBotoes(Me)

        ' Centres the form in the main MDI window: with a scale height of 600 and a form height of
        ' 200, Top is 300 - 100 = 200.
        Me.Top = (mdiPrincipal.ScaleHeight / 2) - (Me.Height / 2)
        Me.Left = (mdiPrincipal.ScaleWidth / 2) - (Me.Width / 2)

        ' The order of the items defines the stored codes: blank 0, Definitivo 1, Provisório 2.
        cmbTipoArquivamento.AddItem("", -1)
        cmbTipoArquivamento.AddItem("Definitivo", -1)
        cmbTipoArquivamento.AddItem("Provisório", -1)

        ' The order gives the codes 0 to 7 that are stored in inTipoAto, from blank to Intimação.
        cmbTipoAto.AddItem("", -1)
        cmbTipoAto.AddItem("Despacho", -1)
        cmbTipoAto.AddItem("Sentença", -1)
        cmbTipoAto.AddItem("Decisão", -1)
        cmbTipoAto.AddItem("Assinatura", -1)
        cmbTipoAto.AddItem("Peticionamento Inicial Eletrônico", -1)
        cmbTipoAto.AddItem("Peticionamento Intermediário Diverso", -1)
        cmbTipoAto.AddItem("Intimação", -1)

        Limpa_Form()

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

TrataErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)

    End Sub

    ''' <summary>
    ''' Empties every field and disables Grava and Exclui, which msknrSequencia_Leave enables once a
    ''' sequence is resolved. It also re-enables the two key fields that that handler locks.
    ''' </summary>
    Private Sub Limpa_Form()

        On Error GoTo TrataErro

        sbbButtonBar.ButtonEnabled("Grava") = False
        sbbButtonBar.ButtonEnabled("Exclui") = False
        mskProcesso.Text = ""
        mskNrSequencia.Text = ""
        mskcdFase.Text = ""
        mskDtInicio.Text = ""
        mskdtTermino.Text = ""
        mskPrazoFase.Text = ""
        mskdsFase.Text = ""
        mskMaco.Text = ""
        cmbTipoArquivamento.ListIndex = 0
        cmbTipoAto.ListIndex = 0
        mskdtAtoJuiz.Text = ""
        mskObsFase.Text = ""
        mskDtPublicacao.Text = ""
        msknrflsDiario.Text = ""
        mskSetorServentia.Text = ""
        mskDestinoRemessa.Text = ""
        lblDistribuicao.Caption = ""

        mskProcesso.Enabled = True
        mskNrSequencia.Enabled = True

        Exit Sub

TrataErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Copies the current row of snpAndamento into the fields. The recordset must be open and
    ''' positioned on a row; msknrSequencia_Leave calls this only after its EOF test.
    ''' </summary>
    Private Sub MostraDados()

        On Error GoTo TrataErro

        mskcdFase.Text = snpAndamento("cdfase").Value
        mskDtInicio.Text = snpAndamento("dtinicioFase").Value
        mskdtTermino.Text = snpAndamento("dtTerminofase").Value
        mskPrazoFase.Text = snpAndamento("qtPrazoFase").Value
        mskSetorServentia.Text = snpAndamento("nmSetorServentia").Value
        mskDestinoRemessa.Text = snpAndamento("nmDestinoRemessa").Value
        mskdsFase.Text = snpAndamento("dsTextoFase").Value
        mskMaco.Text = snpAndamento("nrMaco").Value

        ' A Null inTipoArquivamento leaves the combo as it is, while any value other than 1 or 2
        ' selects the blank entry.
        If Not IsNull(snpAndamento("inTipoArquivamento")) Then
            If snpAndamento("inTipoArquivamento").Value = 1 Then
                cmbTipoArquivamento.ListIndex = 1
            ElseIf snpAndamento("inTipoArquivamento").Value = 2 Then
                cmbTipoArquivamento.ListIndex = 2
            Else
                cmbTipoArquivamento.ListIndex = 0
            End If
        End If

        ' Codes 1 to 7 map to the same combo index; anything else, including Null, shows the blank
        ' entry.
        Select Case snpAndamento("inTipoAto").Value
            Case 1
                cmbTipoAto.ListIndex = 1
            Case 2
                cmbTipoAto.ListIndex = 2
            Case 3
                cmbTipoAto.ListIndex = 3
            Case 4
                cmbTipoAto.ListIndex = 4
            Case 5
                cmbTipoAto.ListIndex = 5
            Case 6
                cmbTipoAto.ListIndex = 6
            Case 7
                cmbTipoAto.ListIndex = 7
            Case Else
                cmbTipoAto.ListIndex = 0
        End Select

        mskdtAtoJuiz.Text = snpAndamento("dtAtoJuiz").Value
        mskObsFase.Text = snpAndamento("dsobservacaofase").Value
        mskDtPublicacao.Text = snpAndamento("dtPublicacao").Value
        msknrflsDiario.Text = snpAndamento("nrFolhasdo").Value

        ' The fase description is looked up again from the code just loaded.
        mskcdFase.Description = ProcuraFase(mskcdFase.Text)

        Exit Sub

TrataErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Opens the "Fase" list and puts the chosen code in the field; the TAB keystroke then fires
    ''' mskcdFase_Leave to validate it.
    ''' </summary>
    Private Sub mskcdFase_ClickButton() Handles mskcdFase.ButtonClick

        On Error GoTo TrataErro

        'Procura por Fase de Processo
        funConsultaTabela("Fase")

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskcdFase.Text = glbItemSelect
            supVoltaCampo(mskcdFase)
            SendKeys("{TAB}", False)
        Else
            supVoltaCampo(mskcdFase)
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

TrataErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    Private Sub mskcdFase_Leave() Handles mskcdFase.Leave

        On Error GoTo TrataErro

        If Not supValidaCampo(mskcdFase) Then
            Exit Sub
        End If

        If Not supCampoPreenchido(mskcdFase) Then
            Exit Sub
        End If

        ' Trim makes a blank description count as a fase that was not found.
        mskcdFase.Description = Trim(ProcuraFase(mskcdFase.Text))

        If mskcdFase.Description = "" Then
            supSMsgBox("Fase não cadastrada!", vbExclamation + vbOKOnly)
            supVoltaCampo(mskcdFase)
        End If

        Exit Sub

TrataErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select


    End Sub

    ''' <summary>
    ''' Rejects a judge-act date later than today. Both sides are formatted year first as
    ''' yyyy/mm/dd, so comparing the strings orders them as dates.
    ''' </summary>
    Private Sub mskdtAtoJuiz_Leave() Handles mskdtAtoJuiz.Leave
        If mskdtAtoJuiz.Text <> "" Then
            If Not supValidaData(mskdtAtoJuiz, mskdtAtoJuiz) Then Exit Sub
        End If
        If VB6Methods.Format6(mskdtAtoJuiz.Text, "yyyy/mm/dd", 0, 0) > VB6Methods.Format6(Now, "yyyy/mm/dd", 0, 0) Then
            supSMsgBox("Data maior que data corrente!", vbExclamation + vbOKOnly)
            supVoltaCampo(mskdtAtoJuiz)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Validates the start date, and compares it with the end date only when both are filled, using
    ''' the same year-first string comparison.
    ''' </summary>
    Private Sub mskDtInicio_Leave() Handles mskDtInicio.Leave

        On Error GoTo TrataErro

        If Not supValidaCampo(mskDtInicio) Then
            Exit Sub
        End If

        If mskDtInicio.Text <> "" Then
            If Not supValidaData(mskDtInicio, mskDtInicio) Then
                Exit Sub
            End If
        End If

        If mskDtInicio.Text <> "" And mskdtTermino.Text <> "" Then
            If VB6Methods.Format6(mskDtInicio.Text, "yyyy/mm/dd", 0, 0) > VB6Methods.Format6(mskdtTermino.Text, "yyyy/mm/dd", 0, 0) Then
                supSMsgBox("Data de Início maior que a Data de Término!", vbExclamation + vbOKOnly)
                supVoltaCampo(mskDtInicio)
            End If
        End If

        Exit Sub

TrataErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select


    End Sub

    ''' <summary>
    ''' Rejects a publication date later than today, using the same year-first string comparison as
    ''' mskdtAtoJuiz_Leave.
    ''' </summary>
    Private Sub mskDtPublicacao_Leave() Handles mskDtPublicacao.Leave
        If mskDtPublicacao.Text <> "" Then
            If Not supValidaData(mskDtPublicacao, mskDtPublicacao) Then Exit Sub
        End If
        If VB6Methods.Format6(mskDtPublicacao.Text, "yyyy/mm/dd", 0, 0) > VB6Methods.Format6(Now, "yyyy/mm/dd", 0, 0) Then
            supSMsgBox("Data maior que data corrente!", vbExclamation + vbOKOnly)
            supVoltaCampo(mskDtPublicacao)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Mirrors mskDtInicio_Leave from the end-date side, so the order is checked whichever field is
    ''' edited last.
    ''' </summary>
    Private Sub mskdtTermino_Leave() Handles mskdtTermino.Leave

        On Error GoTo TrataErro

        If Not supValidaCampo(mskdtTermino) Then
            Exit Sub
        End If

        If mskdtTermino.Text <> "" Then
            If Not supValidaData(mskdtTermino, mskdtTermino) Then
                Exit Sub
            End If
        End If

        If mskDtInicio.Text <> "" And mskdtTermino.Text <> "" Then
            If VB6Methods.Format6(mskDtInicio.Text, "yyyy/mm/dd", 0, 0) > VB6Methods.Format6(mskdtTermino.Text, "yyyy/mm/dd", 0, 0) Then
                supSMsgBox("Data de Término menor que a Data de Início!", vbExclamation + vbOKOnly)
                supVoltaCampo(mskdtTermino)
            End If
        End If

        Exit Sub

TrataErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select


    End Sub

    ''' <summary>
    ''' Passes the process code through glbItemSelect as the filter of the
    ''' "Sequencia_Andamento_Processo" list, and takes the chosen sequence back from it.
    ''' </summary>
    Private Sub msknrSequencia_ClickButton() Handles mskNrSequencia.ButtonClick

        On Error GoTo TrataErro

        glbItemSelect = mskProcesso.Text
        funConsultaTabela("Sequencia_Andamento_Processo")

        supVoltaCampo(mskNrSequencia)

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskNrSequencia.Text = CType(glbItemSelect, String)
            SendKeys("{TAB}", False)
        End If

        Exit Sub

TrataErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Proposes the next free sequence when a process is present and the field holds zero or
    ''' nothing, since Val of empty text is 0. For example, a process with andamentos 1 to 3 gets 4.
    ''' </summary>
    Private Sub msknrSequencia_Enter() Handles mskNrSequencia.Enter

        On Error GoTo TrataErro

        '-> Coloca no campo o PROXIMO NUMERO da sequencia

        If Trim(mskProcesso.Text) = "" Then
            Exit Sub
        End If

        If Val(mskNrSequencia.Text) = 0 Then
            mskNrSequencia.Text = ProxSequencia()
        End If

        Exit Sub

TrataErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Loads the andamento for the process and sequence, enables saving and deletion, and locks
    ''' both key fields so the key cannot change while editing. A missing row marks a new record
    ''' with deletion disabled.
    ''' </summary>
    Private Sub msknrSequencia_Leave() Handles mskNrSequencia.Leave

        On Error GoTo TrataErro

        If Not supValidaCampo(mskNrSequencia) Then
            Exit Sub
        End If

        If Not supCampoPreenchido(mskNrSequencia) Then
            Exit Sub
        End If

        glbSQL = "SELECT * FROM  Andamento WHERE "
        glbSQL = glbSQL & "cdProcesso = " & Val(mskProcesso.Text)
        glbSQL = glbSQL & " and nrSequencia = " & mskNrSequencia.Text
        ' A positive result is raised as error 32000 and handled by TrataErro.
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpAndamento) > 0 Then
            Err.Raise(32000)
        End If

        sbbButtonBar.ButtonEnabled("Exclui") = True
        sbbButtonBar.ButtonEnabled("Grava") = True

        ' The key stays locked until Limpa_Form runs after a save or a clear.
        mskProcesso.Enabled = False
        mskNrSequencia.Enabled = False

        If snpAndamento.EOF Then
            'Novo registro.
            locNovoRegistro = True
            sbbButtonBar.ButtonEnabled("Exclui") = False
            snpAndamento.Close()
            Exit Sub
        End If

        locNovoRegistro = False

        'Mostro o andamento
        MostraDados()

        snpAndamento.Close()

        Exit Sub

TrataErro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

End Class
