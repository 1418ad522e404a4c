' Maintains the TipoCustas table, whose rows pair a numeric code with a description, through a
' single form driven by a button bar. Leaving the code field looks the code up and fills the
' description when a row exists. It also switches the form between new-record and edit mode
' through locAlteracao. The save and delete buttons then build SQL text and run it inside a
' transaction after writing a log entry. Clearing the form proposes the next code from
' ProxSequencia, which is the current maximum plus one, and every routine routes errors to
' supVerificaErro.
Option Explicit On

Imports VBLibrary
Imports VisualBasic6_Support
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL


Friend Class frmTipoCustas

    ''' <summary>
    ''' Snapshot filled by the code field's Leave lookup and read by MostraDados; it is closed right
    ''' after each lookup, so it is usually already closed when the form unloads.
    ''' </summary>
    Dim snpTipoCustas As DAORecordset

    ''' <summary>
    ''' Holds "INC" or "ALT", used as the prefix of the log entry written on save.
    ''' </summary>
    Dim locInAlteracao As String
    ''' <summary>
    ''' Edit-mode flag: -1 after the code lookup finds a row, 0 for a new record; Grava tests it
    ''' with Not, so 0 enables the code-collision loop and -1 skips it.
    ''' </summary>
    Dim locAlteracao As Short

    ''' <summary>
    ''' Deletes the row whose code is on screen after permission, confirmation and authorization
    ''' checks, then clears the form whatever the outcome.
    ''' </summary>
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui

        On Error GoTo L1

        Dim locResult As Short
        Dim locExiste As String

        If Not supPermiteExclusao(Me, False, True) Then Exit Sub

        ' The description is filled only after a lookup or by the user, so an empty one stops the
        ' delete and returns focus to it.
        If Trim(mskdsTipoCustas.Text) = "" Then
            Call supVoltaCampo(mskdsTipoCustas)
            Exit Sub
        End If

        '----------------------------------------------------
        'Pedir confirmacao do usuario antes de excluir
        '----------------------------------------------------
        If Not supConfirmaExclusao() Then
            Call supVoltaCampo(mskdsTipoCustas)
            Exit Sub
        End If

        '-----------------------
        'Verifica autorizacao
        '-----------------------
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then Exit Sub

        '-----------------------------------------------------------
        'Verificar se o registro nao foi excluido por outro usuario
        '------------------------------------------------------------
        locExiste = ProcuraTipoCustas(mskCdTipoCustas.Text)
        ' Re-checks just before deleting because another user may have removed the row since it
        ' was loaded.
        If locExiste = "" Then
            supSMsgBox("M1007 - Registro foi excluído por outro usuário!", MsgBoxStyle.Exclamation)
        Else

            ' The log entry and the DELETE share one transaction, so a failed log write is rolled
            ' back and the row stays untouched.
            Call supBeginTrans()

            glbSqlLog = "EXC TIPOCUSTAS-cdTipoCustas:" & mskCdTipoCustas.Text

            'Grava Log
            If Not supLogAtualizacao(mdiPrincipal.mnuArqTabCustas, glbSqlLog) Then
                Call supRollback()
                GoTo L1
            End If

            'Exclui Tipo de Custas
            glbSQL = "DELETE FROM TipoCustas WHERE CdTipoCustas = " & Val(mskCdTipoCustas.Text)

            locResult = supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma)
            ' A positive result from supCreateRecordset is treated as failure, and the rollback
            ' also undoes the log entry.
            If locResult > 0 Then
                Call supRollback()
            Else
                Call supCommitTrans()
            End If

        End If

        Call supLimpaForm(Me)
        Exit Sub

L1:
        ' Case 1 resumes at the statement that raised the error; case 2 clears the form; any other
        ' answer just leaves the routine.
        Select Case supVerificaErro(Err)
            Case 1 'Retry 
                Resume
            Case 2 'Ignore  
                supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    ''' <summary>
    ''' Inserts or updates the row on screen, picks a fresh code when a new record's code has been
    ''' taken meanwhile, and tells the user the new code.
    ''' </summary>
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava

        On Error GoTo L1

        Dim locResult As Short
        Dim locExiste As String
        Dim locSQLSAVE As String

        Dim locCdMensagem As String

        locCdMensagem = ""

        If Not supPermiteGravacao(Me, False, True) Then Exit Sub

        '-------------------------------
        ' Verifica Campos Obrigatorios
        '------------------------------
        If Not supCampoPreenchido(mskCdTipoCustas) Then Exit Sub
        If Not supCampoPreenchido(mskdsTipoCustas) Then Exit Sub

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        locCdMensagem = ""

        '-----------------------
        'Verifica autorizacao
        '-----------------------
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        Call supBeginTrans()

        '-----------------------------------------------------------
        'Verificar se o registro nao foi incluido por outro usuario
        '------------------------------------------------------------
        If Not funBloqueiaQualquerBanco(Nothing, "TipoCustas") Then
            Call supRollback()
        Else

            ' Only in new-record mode: while the lookup still finds the code, it is replaced by
            ' ProxSequencia and looked up again. For example, if code 8 was saved by another user
            ' and the maximum is now 8, the code becomes 9.
            Do While True

                locExiste = ""
                locExiste = ProcuraTipoCustas(mskCdTipoCustas.Text)

                If Not locAlteracao Then
                    If locExiste <> "" Then
                        mskCdTipoCustas.Text = CStr(ProxSequencia())
                        locCdMensagem = "M1010 - Novo código do Tipo de Custas: " & mskCdTipoCustas.Text
                    Else
                        Exit Do
                    End If
                Else
                    Exit Do
                End If
            Loop

            ' An empty lookup result means INSERT, even when the form was in edit mode; a found
            ' row means an UPDATE of the description only.
            If locExiste = "" Then
                '------------------------------------------------
                'Especifica a instrucao SQL para INSERT MODE
                '------------------------------------------------
                locAlteracao = 0
                locInAlteracao = "INC"

                glbSQL = "INSERT INTO TipoCustas ("
                glbSQL = glbSQL & "cdTipoCustas, "
                glbSQL = glbSQL & "dsTipoCustas) "
                glbSQL = glbSQL & "VALUES ("
                glbSQL = glbSQL & Val(mskCdTipoCustas.Text)
                ' The text is enclosed in double quotes with embedded quotes doubled by
                ' supDuplicaAspas; Val turns the code into a number, giving 0 for text with no
                ' leading digits.
                glbSQL = glbSQL & ", """ & Trim(supDuplicaAspas(mskdsTipoCustas.Text)) & """"
                glbSQL = glbSQL & ")"

            Else

                '------------------------------
                'Especifica a instrucao SQL
                '------------------------------
                locInAlteracao = "ALT"
                glbSQL = "UPDATE TipoCustas SET "
                glbSQL = glbSQL & " dsTipoCustas = """ & Trim(supDuplicaAspas(mskdsTipoCustas.Text)) & """"
                glbSQL = glbSQL & " WHERE cdTipoCustas=" & Val(mskCdTipoCustas.Text)

            End If

            ' glbSQL is shared global state, so the statement is kept aside and restored after the
            ' log call, making sure the one executed is the one built here.
            locSQLSAVE = glbSQL

            glbSqlLog = locInAlteracao & " TIPOCUSTAS-cdTipoCustas:" & mskCdTipoCustas.Text

            'Grava Log
            If Not supLogAtualizacao(mdiPrincipal.mnuArqTabCustas, glbSqlLog) Then
                Call supRollback()
                GoTo L1
            End If

            glbSQL = locSQLSAVE
            locResult = supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma)

            If locResult > 0 Then
                Call supRollback()
            Else
                Call supCommitTrans()
            End If

        End If

        ' The message is set only when the loop replaced the code.
        If locCdMensagem <> "" Then
            supSMsgBox(locCdMensagem, MsgBoxStyle.Information)
        End If

        Call supLimpaForm(Me)
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbNormal
        Exit Sub

L1:
        Select Case supVerificaErro(Err)
            Case 1 'Retry 
                Resume
            Case 2 'Ignore 
                Call supLimpaForm(Me)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbNormal
        End Select
        Exit Sub

    End Sub

    ''' <summary>
    ''' Clears the form, which also proposes the next free code, and puts focus back on the code
    ''' field.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

        On Error GoTo L0

        Call Limpa_Form()
        Call supVoltaCampo(mskCdTipoCustas)
        Exit Sub

L0:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbNormal
        Select Case supVerificaErro(Err)
            Case 1 'Retry 
                Resume
            Case 2 'Ignore 
                Call supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    ''' <summary>
    ''' Centres the form inside the main MDI window: with ScaleHeight 6000 and form Height 2000, Top
    ''' becomes 3000 - 1000 = 2000.
    ''' </summary>
    Private Sub Form_Load()

        On Error GoTo L0

        subPoeHelpContexIdObjetos(Me)
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        'Seta os Botoes conforme a permissao
        Call supAtribuiPermissaoBotoes(Me)

        Me.Top = (mdiPrincipal.ScaleHeight / 2) - (Me.Height / 2)
        Me.Left = (mdiPrincipal.ScaleWidth / 2) - (Me.Width / 2)

        Call Limpa_Form()
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbNormal
        Exit Sub

L0:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbNormal
        Select Case supVerificaErro(Err)
            Case 1 'Retry
                Resume
            Case 2 'Ignore
                supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)

        ' Errors are ignored because the snapshot may never have been opened or may already have
        ' been closed by the Leave lookup.
        On Error Resume Next

        Call snpTipoCustas.Close()

    End Sub

    ''' <summary>
    ''' Resets to new-record mode with Grava and Exclui disabled until a code is looked up, then
    ''' fills the code with ProxSequencia.
    ''' </summary>
    Private Sub Limpa_Form()

        On Error GoTo L0

        mskCdTipoCustas.Text = ""
        mskdsTipoCustas.Text = ""

        sbbButtonBar.ButtonEnabled("Grava") = False
        sbbButtonBar.ButtonEnabled("Exclui") = False
        mskCdTipoCustas.Enabled = True

        locAlteracao = 0

        mskCdTipoCustas.Text = CStr(ProxSequencia())
        Exit Sub

L0:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbNormal
        Select Case supVerificaErro(Err)
            Case 1 'Retry
                Resume
            Case 2 'Ignore
                Call supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    Private Sub MostraDados()

        On Error GoTo L0

        ' Copies the current snapshot row into the two fields; it is called only when the snapshot
        ' is not at EOF.
        mskCdTipoCustas.Text = CStr(snpTipoCustas("cdTipoCustas").Value)
        mskdsTipoCustas.Text = CStr(snpTipoCustas("dsTipoCustas").Value)

        Exit Sub

L0:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbNormal
        Select Case supVerificaErro(Err)
            Case 1 'Retry
                Resume
            Case 2 'Ignore
                supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    ''' <summary>
    ''' Opens the table lookup and reads the chosen code from glbItemSelect. The TAB keystroke moves
    ''' focus out of the code field so that its Leave handler loads the row.
    ''' </summary>
    Private Sub mskCdTipoCustas_ClickButton() Handles mskCdTipoCustas.ButtonClick

        On Error GoTo L0

        Call funConsultaTabela("TipoCustas")

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskCdTipoCustas.Text = glbItemSelect
            Call supVoltaCampo(mskCdTipoCustas)
            Call SendKeys("{TAB}", False)
        Else
            Call supVoltaCampo(mskCdTipoCustas)
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbNormal
            Exit Sub
        End If

        Exit Sub

L0:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbNormal
        Select Case supVerificaErro(Err)
            Case 1 'Retry
                Resume
            Case 2 'Ignore
                supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    ''' <summary>
    ''' Looks up the typed code, locks the code field and enables Grava; whether the snapshot is at
    ''' EOF then decides between new-record mode and edit mode with Exclui enabled.
    ''' </summary>
    Private Sub mskcdTipoCustas_Leave() Handles mskCdTipoCustas.Leave

        On Error GoTo L0
        Dim locResult As Short

        If Not supValidaCampo(mskCdTipoCustas) Then Exit Sub

        If Not supCampoPreenchido(mskCdTipoCustas) Then
            Exit Sub
        End If

        glbSQL = "Select * from TipoCustas where cdTipoCustas=" & Val(mskCdTipoCustas.Text)

        locResult = supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpTipoCustas)

        If locResult > 0 Then
            supLimpaForm(Me)
            Exit Sub
        End If

        ' Set to edit mode before the EOF check and put back to 0 when no row exists.
        locAlteracao = -1
        mskCdTipoCustas.Enabled = False
        sbbButtonBar.ButtonEnabled("Grava") = True

        supVoltaCampo(mskdsTipoCustas)

        If snpTipoCustas.EOF Then
            locAlteracao = 0
            sbbButtonBar.ButtonEnabled("Exclui") = False
        Else
            Call MostraDados()
            sbbButtonBar.ButtonEnabled("Exclui") = True
        End If

        snpTipoCustas.Close()

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbNormal
        Exit Sub

L0:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbNormal
        Select Case supVerificaErro(Err)
            Case 1 'Retry
                Resume
            Case 2 'Ignore
                supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    ''' <summary>
    ''' Returns the highest code plus one, or 1 when the table is empty and MAX yields null; for
    ''' example, a maximum of 7 gives 8. CShort raises an error above 32767, which goes to the
    ''' handler.
    ''' </summary>
    Private Function ProxSequencia() As Short

        On Error GoTo L0

        Dim locSql As String
        Dim locResult As Integer

        locSql = "Select Max(cdTipocustas) as MaxCdTipoCustas from TipoCustas"

        ProxSequencia = 1

        ' The result is read from the shared glbSnapShot, which is closed afterwards; a positive
        ' result raises error 32000 so that the handler runs.
        locResult = supCreateRecordset(locSql, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma)
        If locResult > 0 Then
            Err.Raise(32000)
        End If

        If Not IsNull(glbSnapShot("MaxcdTipoCustas")) Then
            ProxSequencia = CShort(glbSnapShot("MaxcdTipoCustas").Value + 1)
        End If

        glbSnapShot.Close()

        Exit Function

' When the error is ignored, the function returns the value already assigned, which is 1 unless
' the maximum was read successfully.
L0:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbNormal
        Select Case supVerificaErro(Err)
            Case 1 'Retry
                Resume
            Case 2 'Ignore
                supLimpaForm(Me)
        End Select
        Exit Function

    End Function

    ''' <summary>
    ''' Validates the description; both outcomes of the filled check end the routine, so nothing
    ''' else happens here.
    ''' </summary>
    Private Sub mskdsTipoCustas_Leave() Handles mskdsTipoCustas.Leave

        On Error GoTo L0

        If Not supValidaCampo(mskdsTipoCustas) Then Exit Sub

        If supCampoPreenchido(mskdsTipoCustas) Then Exit Sub

        Exit Sub

L0:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbNormal
        Select Case supVerificaErro(Err)
            Case 1 'Retry
                Resume
            Case 2 'Ignore
                supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
