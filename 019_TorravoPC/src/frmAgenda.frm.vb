' Runs the agenda screen, where a calendar drives the listing of appointments and a side frame is
' used to add or edit one appointment. Clicking a date fills the period fields and reloads the
' agenda through funRecuperaAgendaCalendario. Double-clicking a date, or calling
' subAlteraCompromisso for a row of locAgenda, opens the new-appointment frame. cmdGrava_Click
' then writes an INSERT or UPDATE inside a transaction. The module flags locUPDATE,
' locFechaFrameCompromisso and locAgendaALTERAR, together with the global glfDblClick, carry state
' between these handlers, and subLimpaNovoCompromisso resets them to the blank state.
Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VisualBasic6_Support
Imports System.Windows.Forms
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL
Imports VBLibrary.VBConstantes
Partial Friend Class frmAgenda
    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Loads row parRow of locAgenda into the frame for editing. It sets locUPDATE so
    ''' cmdGrava_Click issues an UPDATE against locAgendaALTERAR, and sets locFechaFrameCompromisso
    ''' so the frame closes after saving.
    ''' </summary>
    Public Sub subAlteraCompromisso(ByVal parRow As Integer)

        fraProcesso.Visible = False
        fraNovoCompromisso.Visible = True

        mskdtAgenda.Text = locAgenda(parRow).dtAgenda
        mskhrAgenda.Text = locAgenda(parRow).hrAgenda

        fraNovoCompromisso.Caption = "Alteração de Compromisso"

        lblSituacao.Visible = True
        cmbSituacaoFrame.Visible = True

        ' Only appointments tied to a process get the type and appointment combos. Other rows
        ' leave both combos disabled, and saving then writes Null for those columns.
        If Val(locAgenda(parRow).cdProcesso) <> 0 Then
            cboTipoCompromisso.Enabled = True
            cboCompromisso.Enabled = True
            mskcdProcessoFrame.Text = locAgenda(parRow).cdProcesso
            ' ItemData holds the type code 1, 2 or 3, in the same order as the list positions.
            ' This lets the Select below map code 1 to index 0, code 2 to index 1 and code 3 to
            ' index 2.
            cboTipoCompromisso.AddItem("Prazo", -1)
            cboTipoCompromisso.ItemData(cboTipoCompromisso.NewIndex) = 1
            cboTipoCompromisso.AddItem("Audiência", -1)
            cboTipoCompromisso.ItemData(cboTipoCompromisso.NewIndex) = 2
            If funPossuiIntegracaoSAJ() Then
                cboTipoCompromisso.AddItem("Intimação", -1)
                cboTipoCompromisso.ItemData(cboTipoCompromisso.NewIndex) = 3
            End If

            ' A code with no matching case, such as 3 when the integration option is off, leaves
            ' ListIndex unchanged.
            Select Case locAgenda(parRow).cdTipoCompromisso
                Case 1
                    cboTipoCompromisso.ListIndex = 0
                Case 2
                    cboTipoCompromisso.ListIndex = 1
                Case 3
                    cboTipoCompromisso.ListIndex = 2
            End Select

            ' Lists the appointments of the row's type so the stored cdCompromisso can be selected
            ' from the refilled combo after the recordset closes.
            glbSQL = "SELECT * from TipoCompromisso "
            glbSQL = glbSQL & " WHERE cdTipoCompromisso = " & CInt(locAgenda(parRow).cdTipoCompromisso)

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpTipoCompromisso) Then Exit Sub

            If Not snpTipoCompromisso.EOF Then
                cboCompromisso.Clear()

                Do While Not snpTipoCompromisso.EOF
                    cboCompromisso.AddItem(snpTipoCompromisso("dsCompromisso").Value, -1)
                    cboCompromisso.ItemData(cboCompromisso.NewIndex) = snpTipoCompromisso("cdCompromisso").Value

                    snpTipoCompromisso.MoveNext()
                Loop
            Else
                supSMsgBox("Não existem Tipo de Compromissos para o Compromisso selecionado!", vbExclamation)
                supVoltaCampo(cboTipoCompromisso)
                cboCompromisso.Clear()
            End If
            snpTipoCompromisso.Close()
            ' FunRetornaListIndexComboBox looks up the list position for the stored appointment
            ' code, so the selection follows ItemData and not the list order.
            cboCompromisso.ListIndex = FunRetornaListIndexComboBox(cboCompromisso, locAgenda(parRow).cdCompromisso)
        Else
            cboTipoCompromisso.Enabled = False
            cboCompromisso.Enabled = False
        End If

        ' A stored inbaixado of -1 shows the second situation entry, and any other value shows the
        ' first. cmdGrava_Click maps index 0 to "N" and the other index to "S".
        If locAgenda(parRow).inbaixado = -1 Then
            cmbSituacaoFrame.ListIndex = 1
        Else
            cmbSituacaoFrame.ListIndex = 0
        End If
        mskdsCompromisso.Text = locAgenda(parRow).dsCompromisso

        locUPDATE = True
        locFechaFrameCompromisso = True
        locAgendaALTERAR = locAgenda(parRow).cdAgenda

    End Sub

    ''' <summary>
    ''' Returns the frame to its blank insert state. It clears the entry fields and process labels,
    ''' resets locUPDATE so the next save inserts, shows the process panel instead of the frame, and
    ''' empties and disables both combos.
    ''' </summary>
    Public Sub subLimpaNovoCompromisso()

        mskdtAgenda.Text = ""
        mskhrAgenda.Text = ""
        mskcdProcessoFrame.Text = ""
        mskdsCompromisso.Text = ""

        lblDsCompromisso.Caption = ""
        fraResponsavel.Caption = ""
        lbldsAssunto.Caption = ""
        lbldsTipo.Caption = ""
        lbldsArea.Caption = ""
        lblnmAutor.Caption = ""
        lblnmReu.Caption = ""
        lblDistribuicao.Caption = ""
        lblOrgao.Caption = ""
        lblVara.Caption = ""
        fraProcesso.Caption = ""

        locUPDATE = False

        fraNovoCompromisso.Visible = False
        fraProcesso.Visible = True

        lblSituacao.Visible = False
        cmbSituacaoFrame.Visible = False

        cboTipoCompromisso.Clear()
        cboCompromisso.Clear()

        cboTipoCompromisso.Enabled = False
        cboCompromisso.Enabled = False

    End Sub

    ''' <summary>
    ''' Copies the cdAgenda of each locAgenda entry from index 1 upward into glbArrayAgenda. The
    ''' array starts with only index 0 and grows by one each pass, so entry k always exists when it
    ''' is written. For example, three agenda rows give glbArrayAgenda(0 To 3), with index 0 left
    ''' unset.
    ''' </summary>
    Public Sub subMontaArrayGlobal()

        ReDim glbArrayAgenda(0)

        For locContador = 1 To UBound6(locAgenda, 1)
            ReDim Preserve glbArrayAgenda(UBound6(glbArrayAgenda, 1) + 1)
            glbArrayAgenda(locContador).cdAgenda = locAgenda(locContador).cdAgenda
        Next locContador

    End Sub

    Private Sub Calendario_DateClick(ByVal DateClicked As Date) Handles Calendario.DateClick

        Calendario.Value = DateClicked
        ' Assigning the formatted string back to the Date parameter turns it back into a Date. The
        ' concatenation below then uses the default date text for that value.
        DateClicked = Format6(DateClicked, "dd/mm/yyyy", 0, 0)
        lblDtCalendario.Caption = DateClicked & " - " & WeekdayName(Calendario.DayOfWeek)
        trgAgenda.ColumnVisible(2) = False
        mskdtinicial.Text = DateClicked
        mskdtfinal.Text = DateClicked
        fraNovoCompromisso.Caption = "Inclusão de Novo Compromisso"
        ' List index 0 of cmbPeriodo locks the date range to the clicked day. Any other choice
        ' lets the user edit the range. cmbPeriodo_Leave and cmbPeriodo_Scroll apply the same
        ' rule.
        If cmbPeriodo.ListIndex = 0 Then
            Me.mskdtinicial.Enabled = False
            Me.mskdtfinal.Enabled = False
        Else
            Me.mskdtinicial.Enabled = True
            Me.mskdtfinal.Enabled = True
        End If

        ' When a double-click has set glfDblClick, this click consumes the flag and leaves the
        ' new-appointment frame open. Otherwise a successful reload resets the frame and shows the
        ' process panel.
        If funRecuperaAgendaCalendario(DateClicked) Then
            If glfDblClick Then
                glfDblClick = False
            Else
                subLimpaNovoCompromisso()

            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens a blank insert frame for the chosen day and puts focus on the hour. The flag keeps
    ''' Calendario_DateClick from clearing the frame again.
    ''' </summary>
    Private Sub Calendario_DateDblClick(ByVal DateDblClicked As Date) Handles Calendario.DateDblClick
        glfDblClick = True
        subLimpaNovoCompromisso()
        fraProcesso.Visible = False
        fraNovoCompromisso.Visible = True
        ' The date is built from the calendar parts without zero padding.
        mskdtAgenda.Text = Calendario.Day & "/" & Calendario.Month & "/" & Calendario.Year
        supVoltaCampo(Me.mskhrAgenda)
    End Sub

    ''' <summary>
    ''' Follows a selection change the same way a single click does: it updates the caption and the
    ''' period fields, then reloads the appointments for the calendar's current day. The reload
    ''' result is ignored here.
    ''' </summary>
    Private Sub Calendario_SelChange(ByVal StartDate As Date, ByVal EndDate As Date, ByRef Cancel As Boolean) Handles Calendario.SelChange

        lblDtCalendario.Caption = Calendario.Day & "/" & Calendario.Month & "/" & Calendario.Year & " - " & WeekdayName(Calendario.DayOfWeek)

        lblDtCalendario.Caption = Calendario.Day & "/" & Calendario.Month & "/" & Calendario.Year & " - " & WeekdayName(Calendario.DayOfWeek)

        trgAgenda.ColumnVisible(2) = False
        mskdtinicial.Text = Calendario.Day & "/" & Calendario.Month & "/" & Calendario.Year
        mskdtfinal.Text = Calendario.Day & "/" & Calendario.Month & "/" & Calendario.Year
        fraNovoCompromisso.Caption = "Inclusão de Novo Compromisso"
        If cmbPeriodo.ListIndex = 0 Then
            Me.mskdtinicial.Enabled = False
            Me.mskdtfinal.Enabled = False
        Else
            Me.mskdtinicial.Enabled = True
            Me.mskdtfinal.Enabled = True
        End If

        funRecuperaAgendaCalendario(Calendario.Day & "/" & Calendario.Month & "/" & Calendario.Year)

    End Sub

    Private Sub cmbPeriodo_Leave() Handles cmbPeriodo.Leave
        If cmbPeriodo.ListIndex = 0 Then
            Me.mskdtinicial.Enabled = False
            Me.mskdtfinal.Enabled = False
        Else
            Me.mskdtinicial.Enabled = True
            Me.mskdtfinal.Enabled = True
            ' Focus moves to the initial date only when a custom period is chosen.
            supVoltaCampo(Me.mskdtinicial)
        End If

    End Sub

    Private Sub cmbPeriodo_Scroll() Handles cmbPeriodo.Scroll
        If cmbPeriodo.ListIndex = 0 Then
            Me.mskdtinicial.Enabled = False
            Me.mskdtfinal.Enabled = False
        Else
            Me.mskdtinicial.Enabled = True
            Me.mskdtfinal.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' After a type is chosen, refills the appointment combo with the entries of that type and
    ''' preselects the first. The type code is taken as the list position plus one, following the 1,
    ''' 2, 3 order the items are added in subAlteraCompromisso.
    ''' </summary>
    Private Sub cboTipoCompromisso_Leave() Handles cboTipoCompromisso.Leave

        On Error GoTo Trata_Erro

        If supValidaCampo(cboTipoCompromisso) = False Then Exit Sub

        glbSQL = "SELECT * from TipoCompromisso "
        glbSQL = glbSQL & " WHERE cdTipoCompromisso = " & CInt(cboTipoCompromisso.ListIndex + 1)

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpTipoCompromisso) Then Exit Sub

        If Not snpTipoCompromisso.EOF Then
            cboCompromisso.Clear()
            Do While Not snpTipoCompromisso.EOF

                cboCompromisso.AddItem(snpTipoCompromisso("dsCompromisso").Value, -1)
                cboCompromisso.ItemData(cboCompromisso.NewIndex) = snpTipoCompromisso("cdCompromisso").Value

                snpTipoCompromisso.MoveNext()
            Loop
        Else
            ' An empty result keeps the focus on the type combo and exits before Close and the
            ' preselection run.
            supSMsgBox("Não existem Tipo de Compromissos para o Compromisso selecionado!", vbExclamation)
            supVoltaCampo(cboTipoCompromisso)
            cboCompromisso.Clear()
            Exit Sub
        End If

        snpTipoCompromisso.Close()
        cboCompromisso.ListIndex = 0

        Exit Sub

' supVerificaErro decides the outcome. Result 1 retries the failing statement with Resume, result
' 2 clears the whole form through supLimpaForm, and any other result just exits. The other
' handlers in this form use the same pattern.
Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

        Exit Sub

    End Sub

    Private Sub cmdCancela_Click() Handles cmdCancela.Click

        On Error GoTo Trata_Erro

        subLimpaNovoCompromisso()

        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

        Exit Sub

    End Sub

    ''' <summary>
    ''' Validates the frame and saves it as one Agenda row inside a transaction, inserting or
    ''' updating depending on locUPDATE. Every required field, the write permission and the
    ''' authorization checks must pass before the transaction starts.
    ''' </summary>
    Private Sub cmdGrava_Click() Handles cmdGrava.Click

        On Error GoTo Trata_Erro

        Dim locHoraCompromisso As String

        Dim locDtCompromisso As String
        Dim locHrCompromisso As String
        Dim locCdAgenda As Integer

        locHoraCompromisso = ""

        locDtCompromisso = ""
        locHrCompromisso = ""

        If supCampoPreenchido(mskdtAgenda) = False Then Exit Sub
        If supCampoPreenchido(mskhrAgenda) = False Then Exit Sub
        If supCampoPreenchido(mskdsCompromisso) = False Then Exit Sub
        If supCampoPreenchido(mskcdPessoa) = False Then Exit Sub

        If supPermiteGravacao(Me, False, True) = False Then Exit Sub
        If supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") = False Then Exit Sub
        If funVerificaAutorizacaoAlteracao() = False Then Exit Sub

        ' When a process is given, both combos must hold a selection, because the SQL below reads
        ' their ItemData at ListIndex.
        If mskcdProcessoFrame.Text <> "" And (cboTipoCompromisso.ListIndex < 0 Or cboCompromisso.ListIndex < 0) Then
            supSMsgBox("Selecione o Tipo de Compromisso e o Compromisso!", vbExclamation)
            Exit Sub
        End If

        Call supBeginTrans()

        ' Existing rows for the person only choose the audit tag: "INC AGENDA-" when there are
        ' none, "ALT AGENDA-" otherwise. The tag is then logged with supLogAtualizacao before the
        ' write, and a failure there rolls back.
        glbSQL = "SELECT * FROM AGENDA WHERE CdPessoa = " & Val(mskcdPessoa.Text)
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
            Call supRollback()
            GoTo Cancela_Gravacao
        End If

        If glbSnapShot.EOF Then
            locDsTipoAtualizacao = "INC AGENDA-"
        Else
            locDsTipoAtualizacao = "ALT AGENDA-"
        End If

        glbSnapShot.Close()

        If Not supLogAtualizacao(My.Forms.mdiPrincipal.mnuManAgenda, locDsTipoAtualizacao & "cdPessoa:" & mskcdPessoa.Text) Then
            supRollback()
            GoTo Cancela_Gravacao
        End If

        locDtCompromisso = mskdtAgenda.Text

        ' Pads the typed hour to four digits and splits it into hours and minutes. For example,
        ' "930" becomes "0930" and then "09:30". Mid from position 3 returns the last two
        ' characters.
        locHrCompromisso = Format6(mskhrAgenda.Text, "0000", 0, 0)
        locHoraCompromisso = locDtCompromisso & " " & Mid(locHrCompromisso, 1, 2) & ":" & Mid(locHrCompromisso, 3, 4)
        If locUPDATE = False Then

            ' The new key comes from ProxSequencia, and only on the insert path. Updates use
            ' locAgendaALTERAR, which subAlteraCompromisso stores.
            locCdAgenda = ProxSequencia()

            glbSQL = "INSERT INTO Agenda ("
            glbSQL = glbSQL & "cdAgenda, "
            glbSQL = glbSQL & "dtCompromisso, "
            glbSQL = glbSQL & "dsCompromisso, "
            glbSQL = glbSQL & "cdPessoa, "
            glbSQL = glbSQL & "inTipoCompromisso, "
            glbSQL = glbSQL & "cdProcesso, "
            glbSQL = glbSQL & "cdTipoCompromisso, "
            glbSQL = glbSQL & "cdCompromisso, "
            glbSQL = glbSQL & "inbaixado) "
            glbSQL = glbSQL & "VALUES ("

            glbSQL = glbSQL & locCdAgenda
            ' The timestamp is written between # signs in month-first order, the date literal
            ' style the rest of this SQL uses.
            glbSQL = glbSQL & ",#" & Format6(locHoraCompromisso, "MM/DD/YYYY HH:MM:SS", 0, 0) & "# "
            ' supDuplicaAspas is applied to the typed description before it goes into the
            ' double-quoted literal.
            glbSQL = glbSQL & ", """ & supDuplicaAspas(mskdsCompromisso.Text) & """"
            glbSQL = glbSQL & ", " & Val(mskcdPessoa.Text)

            ' inTipoCompromisso is "2" for an appointment without a process, with the three
            ' process columns set to Null. It is "1" when a process is given, with the process
            ' number and both combo codes written.
            If mskcdProcessoFrame.Text = "" Then
                glbSQL = glbSQL & ", """ & 2 & """"
                glbSQL = glbSQL & ", Null"
                glbSQL = glbSQL & ", Null"
                glbSQL = glbSQL & ", Null"
            Else
                glbSQL = glbSQL & ", """ & 1 & """"
                glbSQL = glbSQL & ", " & Val(mskcdProcessoFrame.Text)
                glbSQL = glbSQL & ", " & cboTipoCompromisso.ItemData(cboTipoCompromisso.ListIndex)
                glbSQL = glbSQL & ", " & cboCompromisso.ItemData(cboCompromisso.ListIndex)
            End If

            ' Situation index 0 stores "N" in inbaixado, and any other index stores "S".
            If cmbSituacaoFrame.ListIndex = 0 Then
                glbSQL = glbSQL & ", """ & "N" & """"
            Else
                glbSQL = glbSQL & ", """ & "S" & """"
            End If

            glbSQL = glbSQL & ")"

        Else
            'UPDATE

            glbSQL = "UPDATE Agenda SET"
            glbSQL = glbSQL & " dtCompromisso = #" & Format6(locHoraCompromisso, "MM/DD/YYYY HH:MM:SS", 0, 0) & "# "
            glbSQL = glbSQL & ", dsCompromisso = """ & supDuplicaAspas(mskdsCompromisso.Text) & """"
            glbSQL = glbSQL & ", cdpessoa = " & Val(mskcdPessoa.Text)

            If mskcdProcessoFrame.Text = "" Then
                glbSQL = glbSQL & ", inTipoCompromisso = """ & 2 & """"
                glbSQL = glbSQL & ", cdProcesso = Null"
                glbSQL = glbSQL & ", cdTipoCompromisso = Null"
                glbSQL = glbSQL & ", cdCompromisso = Null"
            Else
                glbSQL = glbSQL & ", inTipoCompromisso = """ & 1 & """"
                glbSQL = glbSQL & ", cdProcesso = " & Val(mskcdProcessoFrame.Text)
                glbSQL = glbSQL & ", cdTipoCompromisso = " & cboTipoCompromisso.ItemData(cboTipoCompromisso.ListIndex)
                glbSQL = glbSQL & ", cdCompromisso = " & cboCompromisso.ItemData(cboCompromisso.ListIndex)
            End If

            If cmbSituacaoFrame.ListIndex = 0 Then
                glbSQL = glbSQL & ", inBaixado = """ & "N" & """"
            Else
                glbSQL = glbSQL & ", inBaixado = """ & "S" & """"
            End If

            glbSQL = glbSQL & " WHERE cdAgenda = " & locAgendaALTERAR
        End If

        ' A result above zero from the execute call is treated as a failure: the transaction is
        ' rolled back and control goes to the error handler.
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) > 0 Then
            supRollback()
            GoTo Trata_Erro
        End If

        supCommitTrans()

        ' An edit started by subAlteraCompromisso closes the frame and reloads the day. A plain
        ' insert keeps the frame open with the date and person kept, so another appointment can be
        ' typed for the same day.
        If locFechaFrameCompromisso Then
            subLimpaNovoCompromisso()
            If funRecuperaAgendaCalendario(Calendario.Day & "/" & Calendario.Month & "/" & Calendario.Year) = False Then Exit Sub
            GoTo Continua
        End If

        fraProcesso.Visible = False
        fraNovoCompromisso.Visible = True
        mskhrAgenda.Text = ""
        mskcdProcessoFrame.Text = ""
        lblnrDistribuicao.Caption = ""
        mskdsCompromisso.Text = ""

        supVoltaCampo(Me.mskhrAgenda)

Continua:

        locFechaFrameCompromisso = False

        ' Reloads the list only when the saved date is the day shown on the calendar. Both sides
        ' are formatted to the same pattern before comparing, so unpadded parts still match.
        If Format6(Calendario.Day & "/" & Calendario.Month & "/" & Calendario.Year, "dd/mm/yyyy", 0, 0) = Format6(mskdtAgenda.Text, "dd/mm/yyyy", 0, 0) Then

            If funRecuperaAgendaCalendario(Calendario.Day & "/" & Calendario.Month & "/" & Calendario.Year) Then Exit Sub
            Exit Sub
        End If

        Exit Sub

' Reached when the lookup or the audit log fails after rollback. It clears the form instead of
' retrying.
Cancela_Gravacao:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        supLimpaForm(Me)
        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

        Exit Sub

    End Sub

    ''' <summary>
    ''' Checks a typed organ code through ProcuraOrgao. An empty answer means the code is not
    ''' registered, and focus returns to the field. An empty field passes without a lookup.
    ''' </summary>
    Private Sub mskcdOrgao_Leave() Handles mskcdOrgao.Leave
        On Error GoTo Trata_Erro

        Dim locNmOrgao As String

        locNmOrgao = ""
        If supValidaCampo(mskcdOrgao) = False Then Exit Sub

        If mskcdOrgao.Text <> "" Then
            locNmOrgao = ProcuraOrgao(mskcdOrgao.Text)
            If locNmOrgao = "" Then
                supSMsgBox("Órgão não cadastrado!", vbExclamation)
                supVoltaCampo(mskcdOrgao)
            End If
        End If

        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

        Exit Sub

    End Sub

    ''' <summary>
    ''' Opens the organ lookup. A non-empty glbItemSelect after it returns is taken as the chosen
    ''' code, and the Tab key moves focus on so the Leave check runs on it.
    ''' </summary>
    Private Sub mskcdOrgao_ClickButton() Handles mskcdOrgao.ButtonClick

        On Error GoTo Trata_Erro

        funConsultaTabela("Orgao")
        supVoltaCampo(mskcdOrgao)

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskcdOrgao.Text = glbItemSelect
            Call SendKeys("{Tab}", False)
        End If

        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

        Exit Sub

    End Sub

    ''' <summary>
    ''' The vara lookup requires an organ code first. glbItemSelect is set to that code before the
    ''' lookup, and the same global is read back afterwards as the chosen vara code.
    ''' </summary>
    Private Sub mskcdVara_ClickButton() Handles mskcdVara.ButtonClick

        On Error GoTo Trata_Erro
        If supCampoPreenchido(Me.mskcdOrgao) = False Then Exit Sub

        glbItemSelect = Me.mskcdOrgao.Text
        funConsultaTabela("Vara")

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            Me.mskcdVara.Text = glbItemSelect
            Call SendKeys("{TAB}", False)

        End If
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

        Exit Sub

    End Sub

End Class
