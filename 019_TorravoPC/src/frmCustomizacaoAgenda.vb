' Lets the person linked to the logged-in user set how their agenda behaves and choose which other
' people may use it. subAbreForm must first resolve that person into loccdPessoa, because
' Form_Load calls Limpa_Form, which uses it to read AgendaCustomizacao and to fill two grids from
' AgendaAutorizacao: one for people this person authorizes, and one for other agendas that
' authorize this person. The editable grid is backed by the array locDisponibilizaAgenda, which
' uses slots 1 to n, and the array's upper bound sets the grid's Rows. Saving writes the settings
' row and rebuilds every authorization in one transaction. Deleting removes appointments,
' authorizations and settings together, and both then reload the form.
Imports TORRAVO.PC.modPCARCETIL
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL
Imports LannoLia.modSUForm
Imports PrilaLio.modPrilaLio
Imports VBLibrary
Imports VBLibrary.VBRUN
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6Methods
Imports VisualBasic6_Support

Partial Friend Class frmCustomizacaoAgenda
    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Settings row of the current person. Limpa_Form opens it, subGridDisponibilizaAgenda reads
    ''' cdPessoa from it while it is still open, and Limpa_Form closes it afterwards.
    ''' </summary>
    Dim snpCustomizacaoAgenda As DAORecordset
    ''' <summary>
    ''' Loop counter shared by subAgendasDisponiveis, subGridDisponibilizaAgenda and the save loops.
    ''' ExcluiLinha and the cell validator declare their own local copy instead.
    ''' </summary>
    Dim locContador As Short
    ''' <summary>
    ''' Rows of the editable grid, holding the people given access to this agenda. Slot 0 is never
    ''' filled, so the upper bound equals the number of rows in the grid.
    ''' </summary>
    Dim locDisponibilizaAgenda() As typCustomizacaoAgenda
    ''' <summary>
    ''' Rows of the read-only grid, holding agendas of other people that authorize this person. Slot
    ''' 0 is unused here as well.
    ''' </summary>
    Dim locAgendasDisponiveis() As typCustomizacaoAgenda
    Dim snpAgendaAutorizacao As DAORecordset
    Dim snpPessoaUsuario As DAORecordset
    ''' <summary>
    ''' Person code of the logged-in user, set by subVerificaUsuarioVinculado. Every query and
    ''' statement in the form is filtered by it.
    ''' </summary>
    Dim loccdPessoa As Integer


    ''' <summary>
    ''' Loads the agendas in which this person appears as cdPessoaAutorizada, so the read-only grid
    ''' lists the owners of those agendas.
    ''' </summary>
    Public Sub subAgendasDisponiveis()
        On Error GoTo Trata_Erro

        glbSQL = "SELECT * FROM AgendaAutorizacao "
        glbSQL = glbSQL & " where cdPessoaAutorizada =" & loccdPessoa
        ' A failed query leaves the method quietly, and the grid keeps its earlier contents.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpAgendaAutorizacao) Then
            Exit Sub
        End If

        sbbButtonBar.ButtonEnabled("Grava") = True

        If Not snpAgendaAutorizacao.EOF Then
            ' A DAO snapshot's RecordCount is only reliable once the last record has been reached,
            ' so the cursor moves to the end and back before the count is used to size the array.
            snpAgendaAutorizacao.MoveLast(0)
            snpAgendaAutorizacao.MoveFirst()

            ' Sizing the array to the record count gives slots 0 to n, and the loop fills slots 1
            ' to n. For example, 3 authorizations give slots 0 to 3 and a grid of 3 rows.
            ReDim locAgendasDisponiveis(snpAgendaAutorizacao.RecordCount)
            For locContador = 1 To snpAgendaAutorizacao.RecordCount
                locAgendasDisponiveis(locContador).cdPessoa = snpAgendaAutorizacao!cdPessoaAgenda.Value
                locAgendasDisponiveis(locContador).nmPessoa = Trim(ProcuraPessoa(snpAgendaAutorizacao!cdPessoaAgenda.Value))
                ' The stored flag is turned into the display text "Sim" or "Não". Any value other
                ' than "S" shows as "Não".
                If snpAgendaAutorizacao!inManutencao.Value = "S" Then
                    locAgendasDisponiveis(locContador).inManutencao = "Sim"
                Else
                    locAgendasDisponiveis(locContador).inManutencao = "Não"
                End If
                snpAgendaAutorizacao.MoveNext()
            Next
            trgAgendasDisponiveis.Rows = UBound6(locAgendasDisponiveis, 1)
            trgAgendasDisponiveis.Refresh(0)
        Else
            ' With no authorizations, only the unused slot 0 is left.
            ReDim locAgendasDisponiveis(0)
            Call IncluiNovaLinha()
        End If
        snpAgendaAutorizacao.Close()

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        ' Shared error pattern: when supVerificaErro returns 1, the failing statement is retried
        ' with Resume; when it returns 2, the form is reloaded. Any other result ends the routine.
        Select Case supVerificaErro(Err())
            Case 1 : Resume
            Case 2 : Call zzzLimpaForm()
        End Select
    End Sub

    ''' <summary>
    ''' Fills the editable grid with the people this agenda is shared with. It depends on
    ''' snpCustomizacaoAgenda being open and positioned on a record, which is only the case when
    ''' Limpa_Form calls it.
    ''' </summary>
    Public Sub subGridDisponibilizaAgenda()
        ' This local recordset hides the field of the same name, so it does not affect
        ' subAgendasDisponiveis.
        Dim snpAgendaAutorizacao As DAORecordset

        On Error GoTo Trata_Erro

        glbSQL = "SELECT * FROM AgendaAutorizacao "
        glbSQL = glbSQL & " where cdPessoaAgenda =" & snpCustomizacaoAgenda!cdPessoa.Value
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpAgendaAutorizacao) Then
            Exit Sub
        End If

        sbbButtonBar.ButtonEnabled("Grava") = True

        If Not snpAgendaAutorizacao.EOF Then
            snpAgendaAutorizacao.MoveLast(0)
            snpAgendaAutorizacao.MoveFirst()

            ReDim locDisponibilizaAgenda(snpAgendaAutorizacao.RecordCount)
            For locContador = 1 To snpAgendaAutorizacao.RecordCount
                ' The grid's code column comes from cdPessoaAutorizada. The Fetch callback looks
                ' up the name again from this code, so the nmPessoa stored here is not the one
                ' shown.
                locDisponibilizaAgenda(locContador).cdPessoa = snpAgendaAutorizacao!cdPessoaAutorizada.Value
                locDisponibilizaAgenda(locContador).nmPessoa = Trim(ProcuraPessoa(snpAgendaAutorizacao!cdPessoaAgenda.Value))
                If snpAgendaAutorizacao!inManutencao.Value = "S" Then
                    locDisponibilizaAgenda(locContador).inManutencao = "Sim"
                Else
                    locDisponibilizaAgenda(locContador).inManutencao = "Não"
                End If
                snpAgendaAutorizacao.MoveNext()
            Next
            trgDisponibilizaAgenda.Rows = UBound6(locDisponibilizaAgenda, 1)
            trgDisponibilizaAgenda.Refresh(0)
        Else
            ' Resetting to slot 0 and then calling IncluiNovaLinha leaves one empty row, ready for
            ' entry.
            ReDim locDisponibilizaAgenda(0)
            Call IncluiNovaLinha()
        End If
        snpAgendaAutorizacao.Close()

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err())
            Case 1 : Resume
            Case 2 : Call zzzLimpaForm()
        End Select
    End Sub

    ''' <summary>
    ''' Handles toolbar buttons that have no dedicated event. "Restaura" throws away unsaved edits
    ''' by reloading the stored settings.
    ''' </summary>
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos

        Try
            Select Case parEvento
                Case "Restaura" : Call zzzLimpaForm()
            End Select
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes this person's customization after the permission check, a confirmation and the
    ''' authorization check. The three deletes run in one transaction.
    ''' </summary>
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui

        On Error GoTo Trata_Erro

        If supPermiteExclusao(Me, False, True) = False Then
            Exit Sub
        Else
            If supFMsgBox("M0002 - Atenção: A exclusão da Customização da Agenda implicará na exclusão de todos os compromissos agendados para a pessoa selecionada. Confirma exclusão?", vbQuestion + vbYesNo, 0) = vbYes Then
                If supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) = False Then
                    Exit Sub
                Else

                    Call supBeginTrans()

                    ' The log entry is written inside the transaction, so a failure to log rolls
                    ' back everything before any delete runs.
                    glbSqlLog = "EXC AGENDACUSTOMIZACAO-cdPessoa:" & loccdPessoa
                    If supLogAtualizacao(mdiPrincipal.mnuArqParCustomizacao, glbSqlLog) = False Then
                        Call supRollback()
                        GoTo Trata_Erro
                    End If

                    ' The deletes are chained in this order: appointments, then authorizations,
                    ' then settings. Each one runs only if the previous one succeeded, and any
                    ' failure rolls back the whole transaction.
                    glbSQL = "Delete from Agenda where cdPessoa = " & loccdPessoa
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                        Call supRollback()
                    Else
                        glbSQL = "Delete from AgendaAutorizacao WHERE "
                        glbSQL = glbSQL & "cdPessoaAgenda = " & loccdPessoa
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                            Call supRollback()
                        Else
                            glbSQL = "Delete from AgendaCustomizacao WHERE "
                            glbSQL = glbSQL & "cdpessoa = " & loccdPessoa
                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                                Call supRollback()
                            Else
                                Call supCommitTrans()
                                ' Once the settings row is gone there is nothing left to delete,
                                ' so the button is switched off. Limpa_Form switches it back on
                                ' only when a settings row exists.
                                sbbButtonBar.ButtonEnabled("Exclui") = False
                            End If
                        End If
                    End If

                    ' The form is reloaded whether or not the deletes succeeded, so it always
                    ' shows what is stored in the database.
                    Call zzzLimpaForm()

                End If
            End If
        End If

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err())
            Case 1 : Resume
            Case 2 : Call zzzLimpaForm()
        End Select

    End Sub

    ''' <summary>
    ''' Saves the settings and replaces every authorization for this agenda. The checks that can
    ''' exit early run before the error handler is set up and before the transaction starts.
    ''' </summary>
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava

        Dim locCommandSql As String = ""
        Dim locMensagemLog As String = ""
        Dim locMensagemCritica As String = ""
        Dim locTipoOperacao As String = ""
        Dim locDtAlerta As String = ""

        If supPermiteGravacao(Me, False, True) = False Then
            Exit Sub
        End If

        If supCampoPreenchido(mskqtdAgendaVer) = False Then
            Exit Sub
        End If

        If supCampoPreenchido(mskHrAlerta) = False Then
            Exit Sub
        End If

        ' Every row with a non-zero code must match a registered person. The first bad row gets
        ' the focus on its code column, and the save is cancelled.
        For locContador = 1 To UBound6(locDisponibilizaAgenda, 1)
            If Val(locDisponibilizaAgenda(locContador).cdPessoa) > 0 Then
                If ProcuraPessoa(Val(locDisponibilizaAgenda(locContador).cdPessoa)) = "" Then
                    Call supSMsgBox("Pessoa não cadastrada!", vbExclamation)
                    trgDisponibilizaAgenda.RowIndex = locContador
                    trgDisponibilizaAgenda.ColumnIndex = 1
                    Call supVoltaCampo(trgDisponibilizaAgenda)
                    Exit Sub
                End If
            End If
        Next

        On Error GoTo Trata_Erro

        Screen6.MousePointer = MousePointerConstants.vbHourglass

        locMensagemCritica = ""

        If supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) = False Then
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub
        End If

        Call supBeginTrans()

        ' The AgendaCustomizacao lock is taken inside the transaction. If it fails, the
        ' transaction is rolled back and control falls through to Finaliza, which reloads the
        ' form.
        If Not funBloqueiaQualquerBanco(Nothing, "AgendaCustomizacao") Then
            Call supRollback()
        Else

            ' Only the time matters here. A fixed date is added in front so the text can be
            ' formatted back to hours and minutes for the date literal.
            locDtAlerta = "01/01/1999 " & Format6(Me.mskHrAlerta.Text, "##00:##", 0, 0)

            glbSQL = "SELECT * FROM AgendaCustomizacao "
            glbSQL = glbSQL & " where cdPessoa = " & loccdPessoa

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpCustomizacaoAgenda) Then
                Exit Sub
            End If

            ' An existing settings row makes this an update ("ALT"); otherwise a new row is
            ' inserted ("INC"). The same code is written to the log message.
            If Not snpCustomizacaoAgenda.EOF Then
                locTipoOperacao = "ALT"

                glbSQL = "UPDATE AgendaCustomizacao SET "
                ' The combo positions follow the order set in Form_Load: index 0 is "Não" and maps
                ' to "N", and index 1 maps to "S". In the other combo, index 0 is "Minha" and maps
                ' to "M", and anything else maps to "T".
                If Me.cmbAgendaInicio.ListIndex = 0 Then
                    glbSQL = glbSQL & "inAgendaInicio = ""N"""
                Else
                    glbSQL = glbSQL & "inAgendaInicio = ""S"""
                End If
                glbSQL = glbSQL & ", qtDiasVerAgenda = " & Me.mskqtdAgendaVer.Text

                If Me.cmbSelecionaAgenda.ListIndex = 0 Then
                    glbSQL = glbSQL & ", inSelecionaAgenda = ""M"""
                Else
                    glbSQL = glbSQL & ", inSelecionaAgenda = ""T"""
                End If

                ' The time is wrapped in # delimiters so it is sent as a date/time literal.
                glbSQL = glbSQL & ", qtHorasAntecede = #" & Format6(locDtAlerta, "HH:MM", 0, 0) & "#"


                glbSQL = glbSQL & " WHERE "
                glbSQL = glbSQL & "cdPessoa = " & loccdPessoa

            Else
                locTipoOperacao = "INC"
                glbSQL = "INSERT INTO AgendaCustomizacao ("
                glbSQL = glbSQL & "cdPessoa, "

                glbSQL = glbSQL & "inAgendaInicio, "
                glbSQL = glbSQL & "qtdiasverAgenda, "
                glbSQL = glbSQL & "inSelecionaAgenda, "
                glbSQL = glbSQL & "qtHorasAntecede) "

                glbSQL = glbSQL & "VALUES ("
                glbSQL = glbSQL & loccdPessoa

                If Me.cmbAgendaInicio.ListIndex = 0 Then
                    glbSQL = glbSQL & ", ""N"""
                Else
                    glbSQL = glbSQL & ", ""S"""
                End If

                glbSQL = glbSQL & ", " & Me.mskqtdAgendaVer.Text

                If Me.cmbSelecionaAgenda.ListIndex = 0 Then
                    glbSQL = glbSQL & ", ""M"""
                Else
                    glbSQL = glbSQL & ", ""T"""
                End If

                glbSQL = glbSQL & ", #" & Format6(locDtAlerta, "HH:MM:SS", 0, 0) & "#"
                glbSQL = glbSQL & ")"

            End If

            ' The built statement is kept in a local, and glbSQL is set from it again after
            ' logging. That way the command built above is the one that runs, whatever the log
            ' call leaves in the shared global.
            locCommandSql = glbSQL

            locMensagemLog = locTipoOperacao & " AGENDACUSTOMIZACAO-cdPessoa:" & loccdPessoa

            If supLogAtualizacao(mdiPrincipal.mnuArqParCustomizacaoAgenda, locMensagemLog) = False Then
                Call supRollback()
                GoTo Trata_Erro
            Else
                glbSQL = locCommandSql
                ' A result greater than zero is treated as failure and rolls back. Otherwise the
                ' authorizations are rebuilt.
                If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_DYNASET, glbPlataforma) > 0 Then
                    Call supRollback()
                Else
                    ' Authorizations are replaced as a whole: all existing rows for this owner are
                    ' deleted, and the grid is inserted again in full.
                    glbSQL = "Delete from AgendaAutorizacao WHERE cdPessoaAgenda = " & loccdPessoa
                    If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) > 0 Then
                        Call supRollback()
                    Else
                        For locContador = 1 To UBound6(locDisponibilizaAgenda, 1)

                            ' The loop stops at the first row with code 0, such as the empty row
                            ' added by IncluiNovaLinha. For example, rows 12, 0, 7 insert only 12.
                            If locDisponibilizaAgenda(locContador).cdPessoa = 0 Then
                                Exit For
                            End If

                            glbSQL = "INSERT INTO AgendaAutorizacao ("
                            glbSQL = glbSQL & "cdPessoaAgenda, "
                            glbSQL = glbSQL & "cdPessoaAutorizada, "
                            glbSQL = glbSQL & "inManutencao) "
                            glbSQL = glbSQL & "VALUES ("
                            glbSQL = glbSQL & loccdPessoa
                            glbSQL = glbSQL & ", " & locDisponibilizaAgenda(locContador).cdPessoa
                            ' The grid text is turned back into the stored flag, so only the exact
                            ' text "Sim" is saved as "S".
                            If locDisponibilizaAgenda(locContador).inManutencao = "Sim" Then
                                glbSQL = glbSQL & ", ""S"""
                            Else
                                glbSQL = glbSQL & ", ""N"""
                            End If

                            glbSQL = glbSQL & ")"

                            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) > 0 Then
                                Call supRollback()
                                ' A failed insert jumps past the commit, so nothing from this save
                                ' is kept.
                                GoTo Finaliza
                            End If
                        Next

                        Call supCommitTrans()
                        ' The reload at Finaliza switches the grid back on through Limpa_Form.
                        trgDisponibilizaAgenda.Enabled = False

                    End If
                End If
            End If
        End If

Finaliza:
        If locMensagemCritica <> "" Then
            Call supSMsgBox(locMensagemCritica, vbInformation)
        End If

        ' The form is reloaded on every path that reaches Finaliza, so the grid shows the stored
        ' state after a commit or a rollback.
        Call zzzLimpaForm()

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Exit Sub

Trata_Erro:

        Select Case supVerificaErro(Err())
            Case 1 : Resume
            Case 2 : Call zzzLimpaForm() : Screen6.MousePointer = MousePointerConstants.vbDefault
        End Select

    End Sub

    ''' <summary>
    ''' Reloads the form from the database and then puts the focus on the first combo. The error
    ''' handlers call it to recover.
    ''' </summary>
    Private Sub zzzLimpaForm()
        On Error GoTo Trata_Erro

        Call Limpa_Form()
        'chamada para setar o foco no controle denominado cmbAgendaInicio ao limpar o formulario
        Call supVoltaCampo(cmbAgendaInicio)

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err())
            Case 1 : Resume
            Case 2 : Call zzzLimpaForm()
        End Select

    End Sub

    ''' <summary>
    ''' Clears the controls and reloads the settings, both grids and the state of the delete button
    ''' for loccdPessoa.
    ''' </summary>
    Private Sub Limpa_Form()
        On Error GoTo Trata_Erro

        cmbAgendaInicio.ListIndex = 0
        cmbSelecionaAgenda.ListIndex = 0
        mskqtdAgendaVer.Text = ""
        mskHrAlerta.Text = ""

        Screen6.MousePointer = MousePointerConstants.vbHourglass 'Cursor do Mouse - Ampulheta

        ' The grid and the array are reset before loading. When there is no settings row, this
        ' still leaves one empty row to type into.
        trgDisponibilizaAgenda.Rows = 0
        ReDim locDisponibilizaAgenda(0)
        trgDisponibilizaAgenda.Enabled = True
        trgDisponibilizaAgenda.TabStop = True
        ' The upper bound is always 0 after the ReDim above, so exactly one empty row is added
        ' here. It gives slots 0 to 1 and a grid of 1 row.
        If UBound6(locDisponibilizaAgenda, 1) = 0 Then
            Call IncluiNovaLinha()
        End If

        glbSQL = "SELECT * FROM AgendaCustomizacao "
        glbSQL = glbSQL & " where cdPessoa = " & loccdPessoa

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpCustomizacaoAgenda) Then
            Exit Sub
        End If

        If Not snpCustomizacaoAgenda.EOF Then

            ' Only the hours and minutes of the stored value are shown in the alert time field.
            Me.mskHrAlerta.Text = Format6(snpCustomizacaoAgenda!qtHorasAntecede.Value, "hh:mm", 0, 0)

            Me.mskqtdAgendaVer.Text = snpCustomizacaoAgenda!qtDiasVerAgenda.Value

            If snpCustomizacaoAgenda!inagendainicio.Value = "N" Then
                Me.cmbAgendaInicio.ListIndex = 0
            Else
                Me.cmbAgendaInicio.ListIndex = 1
            End If

            If snpCustomizacaoAgenda!inselecionaagenda.Value = "M" Then
                Me.cmbSelecionaAgenda.ListIndex = 0
            Else
                Me.cmbSelecionaAgenda.ListIndex = 1
            End If

            ' This runs only when a settings row exists, because it reads cdPessoa from the open
            ' snpCustomizacaoAgenda. Otherwise the grid keeps its single empty row.
            Call subGridDisponibilizaAgenda()
            sbbButtonBar.ButtonEnabled("Exclui") = True
        End If

        ' The agendas shared with this person are loaded whether or not a settings row exists.
        Call subAgendasDisponiveis()

        snpCustomizacaoAgenda.Close()

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err())
            Case 1 : Resume
            Case 2 : Call zzzLimpaForm()
        End Select
    End Sub

    Private Sub Form_Load()

        On Error GoTo Trata_Erro

        Call subPoeHelpContexIdObjetos(Me)

        Screen6.MousePointer = MousePointerConstants.vbHourglass

        Call supAtribuiPermissaoBotoes(Me)

        Call supTornaLabelTransparente(Me)

        ' Centers the form inside the main window. For example, a parent height of 9000 and a form
        ' height of 3000 give a Top of 4500 - 1500 = 3000.
        Me.Top = (mdiPrincipal.ScaleHeight / 2) - (Me.Height / 2)
        Me.Left = (mdiPrincipal.ScaleWidth / 2) - (Me.Width / 2)

        ' The order in which items are added sets the ListIndex values that the save and load code
        ' turn into "N"/"S" and "M"/"T".
        cmbAgendaInicio.AddItem("Não", -1)
        cmbAgendaInicio.AddItem("Sim", -1)

        cmbSelecionaAgenda.AddItem("Minha", -1)
        cmbSelecionaAgenda.AddItem("Todas", -1)

        sbbButtonBar.ButtonEnabled("Grava") = True

        Call Limpa_Form()

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err())
            Case 1 : Resume
            Case 2 : Call zzzLimpaForm()
        End Select

    End Sub

    ''' <summary>
    ''' The form is shown only when the user is linked to a person. If not,
    ''' subVerificaUsuarioVinculado has already shown its message where applicable, and nothing
    ''' opens.
    ''' </summary>
    Public Sub subAbreForm()

        If subVerificaUsuarioVinculado() = False Then

        Else
            Me.Show(vbModeless, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Looks up the person linked to the user code in glbCdUsuario. On success it stores the first
    ''' match in loccdPessoa and shows the name on the form.
    ''' </summary>
    Private Function subVerificaUsuarioVinculado() As Boolean
        ' -----------------------------------------------------------------------------------
        '   Esta função verifica se o usuário logado está vinculado a uma pessoa
        ' -----------------------------------------------------------------------------------

        glbSQL = "SELECT PessoaUsuario.*, Pessoa.nmPessoa FROM PessoaUsuario "
        glbSQL = glbSQL & " INNER JOIN Pessoa "
        glbSQL = glbSQL & " ON PessoaUsuario.cdPessoa = Pessoa.cdPessoa "
        ' The user code is converted with CInt before it is added to the SQL text.
        glbSQL = glbSQL & " where PessoaUsuario.cdUsuario = " & CInt(glbCdUsuario)

        ' A failed query returns False without any message.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPessoaUsuario) Then
            Return False
        Else
            If snpPessoaUsuario.EOF Then
                supSMsgBox("Para se ter acesso a esta função, é necessário que usuário logado " & Trim(ProcuraUsuario(CInt(glbCdUsuario))) & " esteja vinculado a uma pessoa. Este vínculo pode ser feito através da função " & Chr(34) & "Arquivos/Parâmetros/Vincula Pessoa x Usuário" & Chr(34) & ".", vbExclamation)
                Screen6.MousePointer = MousePointerConstants.vbDefault
                Return False
            Else
                ' loccdPessoa must be set here, before the form is shown, because Form_Load and
                ' Limpa_Form build their queries from it.
                loccdPessoa = snpPessoaUsuario!cdPessoa.Value
                lblnmPessoa.Caption = snpPessoaUsuario!nmPessoa.Value
                snpPessoaUsuario.Close()
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Callback of the unbound grid. The grid asks for each cell by row and column, and the grid
    ''' row maps straight onto the array slot, from 1 to n.
    ''' </summary>
    Private Sub trgAgendasDisponiveis_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgAgendasDisponiveis.Fetch

        On Error GoTo Trata_Erro

        Select Case col
            Case 1 ' Código
                Value = locAgendasDisponiveis(Row).cdPessoa
            Case 2 ' Nome Pessoa
                ' The name is looked up again on every fetch instead of being read from the stored
                ' nmPessoa.
                Value = ProcuraPessoa(locAgendasDisponiveis(Row).cdPessoa)
            Case 3 ' Manutenção
                Value = locAgendasDisponiveis(Row).inManutencao
        End Select

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err())
            Case 1 : Resume
            Case 2 : Call zzzLimpaForm()
        End Select

    End Sub

    ''' <summary>
    ''' Opens the person lookup. The chosen code comes back in the shared glbItemSelect.
    ''' </summary>
    Private Sub trgDisponibilizaAgenda_ClickButton() Handles trgDisponibilizaAgenda.ButtonClick

        On Error GoTo Trata_Erro

        Call funConsultaTabela("Pessoa")

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            ' The chosen code is written into the current cell. Tab then moves on, which lets the
            ' cell validator check and store it.
            trgDisponibilizaAgenda.ColumnText(trgDisponibilizaAgenda.ColumnIndex) = glbItemSelect

            SendKeys("{TAB}", False)
            ' glbItemSelect is cleared, so a later lookup that is cancelled is not mistaken for
            ' this choice.
            glbItemSelect = VB6VariantMethods.Null6
        Else
            SendKeys("{Home}", False)
        End If

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err())
            Case 1 : Resume
            Case 2 : Call zzzLimpaForm()
        End Select

    End Sub

    Private Sub trgDisponibilizaAgenda_ExcluirLinha(ByVal Row As Integer) Handles trgDisponibilizaAgenda.RowDelete

        Call ExcluiLinha()

    End Sub

    ''' <summary>
    ''' Removes the selected row by shifting every later entry up one slot and then shrinking the
    ''' array by one.
    ''' </summary>
    Private Sub ExcluiLinha()

        Dim locContador As Short

        On Error GoTo Trata_Erro

        If trgDisponibilizaAgenda.RowIndex > 0 Then

            ' The grid's Rows count is used as the last array slot, which relies on Rows matching
            ' the array's upper bound. For example, deleting row 2 of 4 copies slot 3 into 2 and
            ' slot 4 into 3, then shrinks the array to 0..3.
            For locContador = trgDisponibilizaAgenda.RowIndex + 1 To trgDisponibilizaAgenda.Rows
                locDisponibilizaAgenda(locContador - 1).cdPessoa = locDisponibilizaAgenda(locContador).cdPessoa
                locDisponibilizaAgenda(locContador - 1).nmPessoa = locDisponibilizaAgenda(locContador).nmPessoa
                locDisponibilizaAgenda(locContador - 1).inManutencao = locDisponibilizaAgenda(locContador).inManutencao
            Next

            ReDim Preserve locDisponibilizaAgenda(UBound6(locDisponibilizaAgenda, 1) - 1)

            ' If the last row is removed, an empty row is added, so the grid never drops to zero
            ' rows.
            If UBound6(locDisponibilizaAgenda, 1) = 0 Then
                Call IncluiNovaLinha()
            Else
                trgDisponibilizaAgenda.Rows = UBound6(locDisponibilizaAgenda, 1)
            End If

        End If

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err())
            Case 1 : Resume
            Case 2 : Call zzzLimpaForm()
        End Select

    End Sub

    ''' <summary>
    ''' Supplies the cells of the editable grid from locDisponibilizaAgenda: the code, the name
    ''' looked up from the code, and the maintenance text.
    ''' </summary>
    Private Sub trgDisponibilizaAgenda_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgDisponibilizaAgenda.Fetch

        On Error GoTo Trata_Erro

        Select Case col
            Case 1 ' Código
                Value = locDisponibilizaAgenda(Row).cdPessoa
            Case 2 ' Nome Pessoa
                Value = ProcuraPessoa(locDisponibilizaAgenda(Row).cdPessoa)
            Case 3 ' Manutenção
                Value = locDisponibilizaAgenda(Row).inManutencao
        End Select

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err())
            Case 1 : Resume
            Case 2 : Call zzzLimpaForm()
        End Select

    End Sub

    ''' <summary>
    ''' Whatever row the insert is requested at, the new empty entry is always appended after the
    ''' last slot.
    ''' </summary>
    Private Sub trgDisponibilizaAgenda_InserirLinha(ByVal Row As Integer) Handles trgDisponibilizaAgenda.RowInsert

        Call IncluiNovaLinha()

    End Sub

    ''' <summary>
    ''' Grows the array by one empty slot and sets the grid's Rows to the new upper bound, so the
    ''' two stay equal. For example, going from 0..2 to 0..3 gives 3 rows.
    ''' </summary>
    Private Sub IncluiNovaLinha()

        On Error GoTo Trata_Erro

        ReDim Preserve locDisponibilizaAgenda(UBound6(locDisponibilizaAgenda, 1) + 1)
        trgDisponibilizaAgenda.Rows = UBound6(locDisponibilizaAgenda, 1)

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err())
            Case 1 : Resume
            Case 2 : Call zzzLimpaForm()
        End Select

    End Sub

    ''' <summary>
    ''' Checks a cell before the grid accepts it. Setting Cancel keeps the user in the cell, and
    ''' sending Home moves the cursor back to its start.
    ''' </summary>
    Private Sub trgDisponibilizaAgenda_ValidateCell(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgDisponibilizaAgenda.CellValidate

        Dim locContador As Short

        On Error GoTo Trata_Erro

        If Not supValidaCampo(trgDisponibilizaAgenda) Then Exit Sub

        Select Case col

            Case 1
                ' A code must be entered, must belong to a registered person, must not be the
                ' agenda owner and must not appear in another row.
                If Value <> "" Then
                    If ProcuraPessoa(Value) = "" Then
                        supSMsgBox("Pessoa não cadastrada!", vbExclamation)
                        SendKeys("{HOME}", False)
                        Cancel = True
                        Exit Sub
                    End If

                    For locContador = 1 To UBound6(locDisponibilizaAgenda, 1)
                        ' The owner check does not depend on the loop index, so it runs once for
                        ' each row. It is reached only when the array has at least one row, which
                        ' Limpa_Form and ExcluiLinha ensure.
                        If Trim(Value) = Trim(loccdPessoa) Then
                            supSMsgBox("O código informado pertence a pessoa proprietária desta agenda! Se desejar, informe o código de outra pessoa.", vbExclamation)
                            SendKeys("{HOME}", False)
                            Cancel = True
                            Exit Sub
                        Else
                            If locContador <> Row Then
                                ' The current row is skipped, so typing the same code again into a
                                ' cell passes. For example, typing 12 in row 3 while row 1 already
                                ' holds 12 is rejected.
                                If Trim(locDisponibilizaAgenda(locContador).cdPessoa) = Trim(Value) And locContador <> Row Then
                                    supSMsgBox("Pessoa já informada!", vbExclamation)
                                    SendKeys("{HOME}", False)
                                    Cancel = True
                                    Exit Sub
                                End If
                            End If
                        End If
                    Next
                Else
                    supSMsgBox("Campo com conteúdo obrigatório!", vbExclamation)
                    SendKeys("{HOME}", False)
                    Cancel = True
                    Exit Sub
                End If
                ' The accepted code is written to the array, and the name column of the current
                ' row is refreshed straight away.
                locDisponibilizaAgenda(Row).cdPessoa = Value
                trgDisponibilizaAgenda.ColumnText(2) = ProcuraPessoa(locDisponibilizaAgenda(Row).cdPessoa)

            Case 3
                ' The raw cell text is stored as it is. The save code writes "S" only when this
                ' text is exactly "Sim".
                locDisponibilizaAgenda(Row).inManutencao = Value

        End Select

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err())
            Case 1 : Resume
            Case 2 : Call zzzLimpaForm()
        End Select

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
