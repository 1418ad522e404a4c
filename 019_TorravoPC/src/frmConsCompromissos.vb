' Shows a compact, collapsible list of the pending appointments of the person linked to the
' logged-in user, optionally followed by the agendas of other people that person is authorized to
' see, and pops up warnings shortly before today's appointments. subMostraCompromissos runs the
' queries and subMontaGrid turns each recordset into entries of the locAgenda array through
' IncluiNovaLinha. The grid holds no data of its own: its Fetch, FetchAttributes, RowChange and
' double-click events all read locAgenda by row number. The timer and FetchAttributes share the
' inAviso and inPintado flags so that each row is warned about at most once.
Imports PrilaLio
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6VariantMethods
Imports VBLibrary.VB6Support
Imports LannoLia
Imports VisualBasic6_Support

Friend Class frmConsCompromissos
    Inherits PrilaLio.SUForm
    ''' <summary>
    ''' Reused for the user's own agenda and then for each authorized person's agenda, so only the
    ''' last query is still open when subMostraCompromissos finishes.
    ''' </summary>
    Dim snpAgenda As DAORecordset
    Dim snpPessoaUsuario As DAORecordset
    Dim snpAgendaAutorizacao As DAORecordset
    ''' <summary>
    ''' Kept open after loading because the timer reads qtHorasAntecede from it on every tick.
    ''' </summary>
    Dim snpAgendaCustomizacao As DAORecordset
    ''' <summary>
    ''' Backing store for the grid: grid row N is locAgenda(N), and slot 0 is never filled.
    ''' </summary>
    Dim locAgenda() As typConsAgenda
    Dim locContador As Short
    ''' <summary>
    ''' Index of the last filled slot; it must stay equal to the array's upper bound, so every
    ''' IncluiNovaLinha is paired with one increment.
    ''' </summary>
    Dim locSomaContador As Short
    Dim locCabecalho As Boolean
    Dim locNmPessoa As Boolean
    Dim locContadorTempo As Integer
    Dim locTempoTotal As Integer

    ''' <summary>
    ''' Appends the current snpAgenda records to locAgenda, putting a "Pessoa" header row before
    ''' each run of records that share a cdPessoa and one "Agenda" row per record.
    ''' </summary>
    Sub subMontaGrid()
        Dim vcHora2 As String
        Dim vcDataCompromisso1 As String
        Dim vpCodPessoa As Integer

        ' Starts at 0, so the first record always gets a header row, even when the same person was
        ' listed just before.
        vpCodPessoa = 0
        For locContador = 1 To snpAgenda.RecordCount
            ' Header slot: the array grows by one and the counter moves onto the new slot before
            ' it is filled, keeping the two in step.
            If vpCodPessoa <> snpAgenda("cdPessoa").Value Then
                IncluiNovaLinha()
                vpCodPessoa = snpAgenda("cdPessoa").Value

                locSomaContador += 1

                locAgenda(locSomaContador).tpfetch = "Pessoa"
                locAgenda(locSomaContador).cdPessoa = vpCodPessoa
                locAgenda(locSomaContador).cdAgenda = snpAgenda("cdAgenda").Value
                locAgenda(locSomaContador).inAviso = False
            End If

            ' Increment and growth happen in the opposite order from the header branch, but both
            ' leave the counter on the newest slot.
            locSomaContador += 1
            IncluiNovaLinha()

            ' Date and time are stored as separate text, so Fetch, the timer and FetchAttributes
            ' all compare them as formatted strings.
            vcHora2 = Format6(snpAgenda("dtCompromisso").Value, "hh:mm", 0, 0)
            vcDataCompromisso1 = Format6(snpAgenda("dtCompromisso").Value, "dd/mm/yyyy", 0, 0)

            locAgenda(locSomaContador).tpfetch = "Agenda"
            locAgenda(locSomaContador).cdPessoa = snpAgenda("cdPessoa").Value
            locAgenda(locSomaContador).cdAgenda = snpAgenda("cdAgenda").Value

            locAgenda(locSomaContador).dtCompromisso = vcDataCompromisso1
            locAgenda(locSomaContador).hrCompromisso = vcHora2

            locAgenda(locSomaContador).dsCompromisso = Trim(snpAgenda("dsCompromisso").Value)
            locAgenda(locSomaContador).inAviso = False

            snpAgenda.MoveNext()
        Next

    End Sub

    ''' <summary>
    ''' Rebuilds locAgenda from scratch and sizes the grid to it. The caller must reset
    ''' locSomaContador first, because the ReDim below clears the array but not the counter.
    ''' </summary>
    Public Sub subMostraCompromissos()
        On Error GoTo TrataErro
        Dim vcDataFinal As String

        ' The user must be linked to a person; otherwise a message explains where to make the
        ' link, and the form is unloaded.
        glbSQL = "SELECT cdPessoa from PessoaUsuario "
        glbSQL = glbSQL & " WHERE cdUsuario = " & glbCdUsuario
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, CType(2, TipoRecordset), glbPlataforma, snpPessoaUsuario) Then Exit Sub
        If snpPessoaUsuario.EOF Then
            supSMsgBox("Para se ter acesso a esta função, é necessário que usuário logado " & ProcuraUsuario(glbCdUsuario) & " esteja vinculado a uma pessoa. Este vínculo pode ser feito através da função ""Arquivos/Parâmetros/Vincula Pessoa x Usuário"".", vbExclamation)
            snpPessoaUsuario.Close()
            Unload6(Me)
            Exit Sub
        End If

        ' The person's agenda customization supplies the number of days to show, whether other
        ' agendas are included, and the warning lead time.
        glbSQL = "SELECT * from AgendaCustomizacao "
        glbSQL = glbSQL & " WHERE cdPessoa = " & snpPessoaUsuario("cdPessoa").Value
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, CType(2, TipoRecordset), glbPlataforma, snpAgendaCustomizacao) Then Exit Sub
        If snpAgendaCustomizacao.EOF Then
            supSMsgBox("Para se ter acesso a esta função, é necessário que a Agenda do usuário logado " & Trim(ProcuraPessoa(snpPessoaUsuario("cdPessoa").Value)) & " seja customizada. Este procedimento pode ser feito através da função ""Arquivos/Parâmetros/Customização da Agenda.""", vbExclamation)
            snpAgendaCustomizacao.Close()
            snpPessoaUsuario.Close()
            Unload6(Me)
            Exit Sub
        End If

        ' The window runs from today through today plus qtDiasVerAgenda days, for example today
        ' plus 7 days. It is formatted month/day/year because the query puts it inside # date
        ' literals.
        vcDataFinal = DateAdd6("d", snpAgendaCustomizacao("qtDiasVerAgenda").Value, Today)
        vcDataFinal = Format6(vcDataFinal, "mm/dd/yyyy", 0, 0)

        ' Leaves only the unused slot 0, so the next appended row becomes row 1.
        ReDim locAgenda(0)

        glbSQL = "SELECT * from Agenda "
        glbSQL = glbSQL & " WHERE cdPessoa = " & snpPessoaUsuario("cdPessoa").Value
        ' Only appointments not yet marked as done ("N") in the window are listed, in date order.
        glbSQL = glbSQL & " AND inBaixado = ""N"""
        glbSQL = glbSQL & " AND dtCompromisso BETWEEN #" & Format6(Now, "mm/dd/yyyy", 0, 0) & "#"
        glbSQL = glbSQL & " AND #" & vcDataFinal & "#"
        glbSQL = glbSQL & " ORDER BY dtcompromisso"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, CType(2, TipoRecordset), glbPlataforma, snpAgenda) Then Exit Sub
        If Not snpAgenda.EOF Then
            subMontaGrid()
        End If

        ' With "T", agendas of the people this user is authorized to view are appended after the
        ' user's own.
        If snpAgendaCustomizacao("inselecionaagenda").Value = "T" Then
            glbSQL = "SELECT * "
            glbSQL = glbSQL & " FROM AgendaCustomizacao "
            glbSQL = glbSQL & " INNER JOIN AgendaAutorizacao "
            glbSQL = glbSQL & " ON AgendaCustomizacao.cdPessoa = AgendaAutorizacao.cdPessoaAutorizada "
            ' Each joined row names, in cdPessoaAgenda, a person whose agenda the logged-in person
            ' (cdPessoaAutorizada) may see.
            glbSQL = glbSQL & " WHERE AgendaCustomizacao.cdPessoa = " & snpPessoaUsuario("cdPessoa").Value

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, CType(2, TipoRecordset), glbPlataforma, snpAgendaAutorizacao) Then Exit Sub
            If Not snpAgendaAutorizacao.EOF Then
                Do While Not snpAgendaAutorizacao.EOF
                    glbSQL = "SELECT * from Agenda "
                    glbSQL = glbSQL & " WHERE cdPessoa = " & snpAgendaAutorizacao("cdPessoaAgenda").Value
                    glbSQL = glbSQL & " AND inBaixado = ""N"""
                    glbSQL = glbSQL & " AND dtCompromisso BETWEEN #" & Format6(Now, "mm/dd/yyyy", 0, 0) & "#"
                    glbSQL = glbSQL & " AND #" & vcDataFinal & "#"
                    glbSQL = glbSQL & " ORDER BY dtcompromisso"
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, CType(2, TipoRecordset), glbPlataforma, snpAgenda) Then Exit Sub
                    If Not snpAgenda.EOF Then
                        ' Adds an empty separator slot before the other person's block. It has no
                        ' tpfetch and no date, so it is drawn blank and ignores double-clicks.
                        ' Example: 2 own appointments and 1 other gives rows header, 2 entries,
                        ' separator, header, entry, so 6 rows.
                        IncluiNovaLinha()
                        locSomaContador += 1
                        subMontaGrid()
                    End If
                    snpAgendaAutorizacao.MoveNext()
                Loop
            End If
            snpAgendaAutorizacao.Close()
        End If

        ' The grid's row count mirrors the upper bound, so row numbers map directly onto array
        ' slots.
        trgAgenda.Rows = UBound6(locAgenda, 1)
        ' With nothing found, one blank slot is added so the grid still has a row for its events
        ' to read.
        If UBound6(locAgenda, 1) = 0 Then
            IncluiNovaLinha()
        End If

        snpAgenda.Close()
        snpPessoaUsuario.Close()
        Exit Sub

' Shared error pattern: supVerificaErro returning 1 retries the failing statement, 2 clears the
' form, and any other value simply leaves the procedure.
TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Sub cmdAtualiza_Click() Handles cmdAtualiza.Click
        On Error GoTo TrataErro

        ' Required before reloading, since subMostraCompromissos relies on the counter matching
        ' the freshly reset array.
        locSomaContador = 0
        subMostraCompromissos()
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

    Private Sub Form_Load()
        On Error GoTo TrataErro
        subPoeHelpContexIdObjetos(Me)
        supAtribuiPermissaoBotoes(Me)
        supTornaLabelTransparente(Me)
        ' Both arrow pictures sit at the same spot; only one is visible at a time and acts as the
        ' expand or collapse toggle.
        picSetaCima.Picture = imgSetas.ListImages.Item(2).ExtractIcon
        picSetaCima.Enabled = True
        picSetaBaixo.Picture = imgSetas.ListImages.Item(1).ExtractIcon
        picSetaBaixo.Enabled = True
        picSetaCima.Top = 120
        picSetaCima.Left = 3680
        picSetaCima.Visible = False
        picSetaBaixo.Top = 120
        picSetaBaixo.Left = 3680
        picSetaBaixo.Visible = True
        Me.Top = 0
        ' Docks the form at the top-right corner of the main MDI window.
        Me.Left = mdiPrincipal.ScaleWidth - Me.Width
        Me.locSomaContador = 0
        trgAgenda.ColumnCellAttrs(1) = True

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
    ''' Collapses the form to a 261x26 strip and shows the up arrow for expanding it again.
    ''' </summary>
    Private Sub picSetaBaixo_Click() Handles picSetaBaixo.Click
        picSetaCima.Visible = True
        picSetaBaixo.Visible = False
        Me.ClientSize = New System.Drawing.Size(261, 26)

    End Sub

    ''' <summary>
    ''' Restores the full 261x245 size with the list visible, and shows the down arrow again.
    ''' </summary>
    Private Sub picSetaCima_Click() Handles picSetaCima.Click
        picSetaBaixo.Visible = True
        picSetaCima.Visible = False
        Me.ClientSize = New System.Drawing.Size(261, 245)

    End Sub

    ''' <summary>
    ''' On each tick, checks today's rows that are not yet painted and warns about any appointment
    ''' whose warning window has started.
    ''' </summary>
    Private Sub Timavisa_Timer() Handles timAvisa.Timer
        trgAgenda.RowIndex = 1
        For locContador = 1 To UBound6(locAgenda, 1)

            ' Rows already painted red, because they are past or were warned about, are skipped,
            ' so a warning is shown at most once per load.
            If Format6(locAgenda(locContador).dtCompromisso, "dd/mm/yyyy", 0, 0) = Format6(Now, "dd/mm/yyyy", 0, 0) And Not locAgenda(locContador).inPintado Then
                ' The window opens at the appointment time minus qtHorasAntecede and closes at the
                ' appointment time. Example: 14:30 minus 00:15 gives 14:15, so a check at 14:20
                ' warns, while checks at 14:10 or 14:35 do not.
                If Format6(DoubleToDate6(DateToDouble6(CDate6(Format6(locAgenda(locContador).hrCompromisso, "hh:mm", 0, 0))) - DateToDouble6(CDate6(Format6(snpAgendaCustomizacao("qtHorasAntecede").Value, "hh:mm", 0, 0)))), "hh:mm", 0, 0) <= Format6(Now, "hh:mm", 0, 0) And CDate6(Format6(locAgenda(locContador).hrCompromisso, "hh:mm", 0, 0)) >= (Format6(Now, "hh:mm", 0, 0)) Then
                    supSMsgBox("Um compromisso marcado, está agendado para os próximos minutos/horas  com a seguinte Descrição: " & locAgenda(locContador).dsCompromisso, vbExclamation)
                    ' FetchAttributes turns this flag into inPintado, which paints the row red and
                    ' stops this loop from repeating the warning.
                    locAgenda(locContador).inAviso = True
                    ' Moving the current row onto the warned row and then back to row 1 makes the
                    ' grid revisit that row.
                    trgAgenda.RowIndex = locContador
                    trgAgenda.RowIndex = 1
                End If
            End If
        Next
    End Sub

    Private Sub trgAgenda_ColumnChange() Handles trgAgenda.ColumnChange
        On Error GoTo TrataErro

        trgAgenda.HelpContextID = Me.HelpContextID + 0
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

    Private Sub trgAgenda_dblClickExt(Row As Integer, col As Short, Botao As Short) Handles trgAgenda.DblClickExt
        On Error GoTo TrataErro

        ' Only appointment rows carry a date; header, separator and blank rows do nothing.
        If locAgenda(Row).dtCompromisso <> "" Then
            glbChamouConsultaAgenda = True

            ' frmAgenda receives the selected appointment through these globals, with
            ' glbChamouConsultaAgenda marking that this list opened it.
            glbPessoa = locAgenda(Row).cdPessoa
            glbCdAgenda = locAgenda(Row).cdAgenda
            glbData = locAgenda(Row).dtCompromisso
            glbHora = locAgenda(Row).hrCompromisso

            ' Uses the same authorization, permission loading and logging as the agenda
            ' maintenance menu item before opening the form.
            If Not supVerificaAutorizacao(mdiPrincipal.mnuManAgenda, "") Then
                Exit Sub
            End If

            glbContextIDFuncao = mdiPrincipal.mnuManAgenda.HelpContextID
            supLePermissoesFuncao(mdiPrincipal.mnuManAgenda)
            supLog(mdiPrincipal.mnuManAgenda, "")
            frmAgenda.Show(vbModeless, Nothing)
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
    ''' Supplies the text of column 1 on demand from locAgenda. Header rows show the person's code
    ''' and name; other rows show date, time and description.
    ''' </summary>
    Private Sub trgAgenda_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgAgenda.Fetch
        On Error GoTo TrataErro

        If locAgenda(Row).tpfetch = "Pessoa" Then
            Select Case col
                Case 1  'Descrição
                    Value = "Pessoa: " & locAgenda(Row).cdPessoa & " " & ProcuraPessoa(locAgenda(Row).cdPessoa)
            End Select
        Else
            Select Case col
                Case 1  'Descrição
                    ' Descriptions longer than 20 characters have line breaks replaced by spaces
                    ' and are cut to 20 characters plus "...". Example: a 30-character text shows
                    ' its first 20 characters followed by "...". Shorter descriptions are shown
                    ' unchanged.
                    Value = locAgenda(Row).dtCompromisso & "   " & _
                            locAgenda(Row).hrCompromisso & "   " & _
                    If(Len6(locAgenda(Row).dsCompromisso) > 20, Mid(Replace(locAgenda(Row).dsCompromisso, vbCrLf, " "), 1, 20) & "...", locAgenda(Row).dsCompromisso)
            End Select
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
    ''' Grows locAgenda by one slot, keeping existing entries, and sets the grid's row count to the
    ''' new upper bound.
    ''' </summary>
    Private Sub IncluiNovaLinha()
        On Error GoTo TrataErro

        ' Row 0 always exists after ReDim locAgenda(0), so the first call creates slot 1.
        ReDim Preserve locAgenda(UBound6(locAgenda, 1) + 1)

        trgAgenda.Rows = UBound6(locAgenda, 1)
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
    ''' Header rows are bold. Appointment rows turn red (255) once they are past or have been warned
    ''' about, and the inPintado flag keeps them red until the list is reloaded.
    ''' </summary>
    Private Sub trgAgenda_FetchAttributes(ByVal Status As PrilaLio.SUGridCellStatusFlags, ByVal Split As Short, ByVal Row As Integer, ByVal col As Short, ByRef FgColor As Integer, ByRef BgColor As Integer, ByRef FontStyle As PrilaLio.SUGridFontStyle) Handles trgAgenda.FetchAttributes

        If locAgenda(Row).tpfetch = "Pessoa" Then
            FontStyle = PrilaLio.SUGridFontStyle.Bold
        ElseIf locAgenda(Row).tpfetch = "Agenda" Then
            ' Any date before today is overdue.
            If CDate6(Format6(locAgenda(Row).dtCompromisso, "dd/mm/yyyy", 0, 0)) < Format6(Now, "dd/mm/yyyy", 0, 0) Then
                FgColor = 255
                locAgenda(Row).inPintado = True
            ElseIf CDate6(Format6(locAgenda(Row).dtCompromisso, "dd/mm/yyyy", 0, 0)) = Format6(Now, "dd/mm/yyyy", 0, 0) Then
                ' For today, only the time decides whether the appointment has already passed.
                If CDate6(Format6(locAgenda(Row).hrCompromisso, "hh:mm", 0, 0)) < Format6(Now, "hh:mm", 0, 0) Then
                    FgColor = 255
                    locAgenda(Row).inPintado = True
                End If
            End If

            ' The timer's warning is used up here: it becomes the lasting inPintado flag and is
            ' then cleared.
            If locAgenda(Row).inAviso Then
                FgColor = 255
                locAgenda(Row).inPintado = True
                locAgenda(Row).inAviso = False
            End If

            ' Keeps rows red that were painted on an earlier fetch, even if neither test above
            ' matches now.
            If locAgenda(Row).inPintado Then
                FgColor = 255
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the full, untruncated description of the current row; header and separator rows leave
    ''' the label empty.
    ''' </summary>
    Private Sub trgAgenda_RowChange() Handles trgAgenda.RowChange
        On Error GoTo TrataErro
        lblDescricao.Caption = locAgenda(trgAgenda.RowIndex).dsCompromisso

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
    ''' The list is first loaded when the form is shown; later reloads come from cmdAtualiza.
    ''' </summary>
    Private Sub frmConsCompromissos_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        subMostraCompromissos()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
