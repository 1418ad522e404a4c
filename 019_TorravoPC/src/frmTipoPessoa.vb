' Maintains the TipoPessoa table, which holds a numeric code and a description, through a form
' with a code field, a description field and a button bar. Limpa_Form resets the form and proposes
' the next code. Leaving the code field looks the code up, and a hit loads its description and
' sets locAlterou. Grava then inserts or updates depending on that flag, while Exclui deletes the
' current code. Each write runs inside supBeginTrans/supCommitTrans, is logged through
' supLogAtualizacao first, and rolls back on any failed step before jumping to the shared Sair
' cleanup.
Imports LannoLia
Imports VisualBasic6_Support

Friend Class frmTipoPessoa
    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Shared recordset used by ProxSequencia, the code field's Leave handler and the ordered code
    ''' list in Grava; Exclui and Grava also declare a local of the same name for their own lookups.
    ''' </summary>
    Dim snpTipoPessoa As VBLibrary.DAORecordset
    ''' <summary>
    ''' True only after the code field's Leave handler found an existing row, which makes Grava run
    ''' an UPDATE instead of an INSERT; Limpa_Form resets it to False.
    ''' </summary>
    Dim locAlterou As Boolean
    ''' <summary>
    ''' Kind of write last started: 0 for insert, -1 for update, 2 for delete, set just before the
    ''' matching log call.
    ''' </summary>
    Dim locInAlteracao As Short

    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        Dim snpTipoPessoa As VBLibrary.DAORecordset

        On Error GoTo TrataErro

        ' Nothing has been changed yet if permission or confirmation is refused, so no rollback is
        ' needed here.
        If Not supPermiteExclusao(Me, False, True) OrElse Not supConfirmaExclusao() Then Exit Sub

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If
        supBeginTrans()

        glbSQL = "Select * from TipoPessoa where intipoPessoa=" & mskinTipoPessoa.Text
        ' Re-reads the row inside the transaction so that a deletion made meanwhile by another
        ' session is caught before logging and deleting.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpTipoPessoa) Then
            Call supRollback()
            GoTo Sair
        End If
        If snpTipoPessoa.EOF Then
            Call supSMsgBox("Registro foi excluído por outro usuário!", vbInformation)
            snpTipoPessoa.Close()
            Call supRollback()
            Call supLimpaForm(Me)
            Exit Sub
        End If
        locInAlteracao = 2
        If Not supLogAtualizacao(mdiPrincipal.mnuTipoPessoa, "EXC TIPOPESSOA-inTipoPessoa:" & mskinTipoPessoa.Text) Then
            Call supRollback()
            GoTo Sair
        End If

        glbSQL = "Delete from TipoPessoa where inTipoPessoa = " & mskinTipoPessoa.Text
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Call supRollback()
            GoTo Sair
        End If

        snpTipoPessoa.Close()
        Call supCommitTrans()

' Reached on success and after every rollback, so the form is always cleared and the pointer
' restored.
Sair:
        Call supLimpaForm(Me)
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        ' supVerificaErro decides the recovery: 1 retries the failing statement with Resume, 2
        ' clears the form, and any other result just leaves the handler.
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select

    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Dim msg As String
        Dim snpTipoPessoa As VBLibrary.DAORecordset

        msg = ""
        ' These checks and the authorization test run before supBeginTrans, so they can exit
        ' without a rollback.
        If Not supCampoPreenchido(mskdsTipoPessoa) Then Exit Sub
        If Not supPermiteGravacao(Me, False, True) Then Exit Sub

        On Error GoTo TrataErro
        msg = ""
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then Exit Sub
        supBeginTrans()

        ' A failure here rolls back the transaction that has just been opened and skips the write.
        If Not funBloqueiaQualquerBanco(Nothing, "TipoPessoa") Then Call supRollback() : GoTo Sair

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        ' Insert path, taken when the code was not loaded from an existing row.
        If Not locAlterou Then
            glbSQL = "Select * from TipoPessoa where inTipoPessoa=" & mskinTipoPessoa.Text
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpTipoPessoa) Then Call supRollback() : GoTo Sair
            ' If the proposed code was taken meanwhile, the highest code plus one replaces it.
            ' Example: codes 51, 52 and 53 exist and the field holds 52, so the last row gives 54,
            ' the field becomes 54 and msg reports it after the commit.
            If snpTipoPessoa.EOF = False Then
                glbSQL = "Select inTipoPessoa from TipoPessoa order by inTipoPessoa"
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_DYNAMIC, glbPlataforma, Me.snpTipoPessoa) Then Call supRollback() : GoTo Sair
                If Me.snpTipoPessoa.EOF = False Then
                    Me.snpTipoPessoa.MoveLast(0)
                    If (Me.snpTipoPessoa("inTipoPessoa").Value + 1 <> Val(mskinTipoPessoa.Text)) Then
                        mskinTipoPessoa.Text = Me.snpTipoPessoa("inTipoPessoa").Value + 1
                        msg = "Novo código do Tipo de Pessoa: " & mskinTipoPessoa.Text
                    End If
                End If
                Me.snpTipoPessoa.Close()
            End If
            snpTipoPessoa.Close()

            locInAlteracao = 0
            If Not supLogAtualizacao(mdiPrincipal.mnuTipoPessoa, "INC TIPOPESSOA-inTipoPessoa:" & mskinTipoPessoa.Text) Then
                Call supRollback() : GoTo Sair
            End If

            glbSQL = "INSERT INTO TipoPessoa ("
            glbSQL = glbSQL & "inTipoPessoa, "
            glbSQL = glbSQL & "dsTipoPessoa) "
            glbSQL = glbSQL & "VALUES ("
            glbSQL = glbSQL & mskinTipoPessoa.Text
            ' The description passes through supDuplicaAspas before being wrapped in double quotes
            ' (Chr(34)) as a string literal.
            glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(mskdsTipoPessoa.Text) & Chr(34)
            glbSQL = glbSQL & ")"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                Call supRollback() : GoTo Sair
            End If
        Else
            ' Update path: only the description changes, and the code stays as the row key.
            locInAlteracao = -1
            If Not supLogAtualizacao(mdiPrincipal.mnuTipoPessoa, "ALT TIPOPESSOA-inTipoPessoa:" & mskinTipoPessoa.Text) Then
                Call supRollback()
                GoTo Sair
            End If

            glbSQL = "UPDATE TipoPessoa SET "
            glbSQL = glbSQL & "dsTipoPessoa = " & Chr(34) & supDuplicaAspas(mskdsTipoPessoa.Text) & Chr(34)
            glbSQL = glbSQL & " WHERE "
            glbSQL = glbSQL & "intipoPessoa = " & mskinTipoPessoa.Text

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                Call supRollback()
                GoTo Sair
            End If
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Call supCommitTrans()
        ' The message about a changed code appears only after a successful commit.
        If msg <> "" Then Call supSMsgBox(msg, vbInformation)
        Call supLimpaForm(Me)
        Exit Sub

Sair:
        Call supLimpaForm(Me)
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select

    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        On Error GoTo TrataErro
        Call Limpa_Form()
        ' Clears the fields, then returns focus to the code field.
        Call supVoltaCampo(mskinTipoPessoa)
        Exit Sub

TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select

    End Sub

    Private Sub Form_Load()

        On Error GoTo TrataErro

        Call subPoeHelpContexIdObjetos(Me)
        Call supAtribuiPermissaoBotoes(Me)
        ' Centres the form inside the main window. Example: scale height 6000 and form height 2000
        ' give Top = 3000 - 1000 = 2000.
        Me.Top = mdiPrincipal.ScaleHeight / 2 - Me.Height / 2
        Me.Left = mdiPrincipal.ScaleWidth / 2 - Me.Width / 2

        Call Limpa_Form()

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select

    End Sub
    ''' <summary>
    ''' Proposes the next free code, but only when the code field is empty, and otherwise returns 0.
    ''' No rows gives 1, a maximum below 51 gives 51 (a maximum of 12 gives 51), and a higher
    ''' maximum is incremented (60 gives 61). New entries therefore start above 50, matching the
    ''' Leave handler, which enables editing only for codes above 50.
    ''' </summary>
    Private Function ProxSequencia() As Short
        On Error GoTo TrataErro
        mskinTipoPessoa.Enabled = True
        If mskinTipoPessoa.Text = "" Then
            glbSQL = "Select MAX(inTipoPessoa) AS MaxTipoPessoa from TipoPessoa"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpTipoPessoa) Then Exit Function
            If snpTipoPessoa.EOF Then
                ProxSequencia = 1
            ElseIf snpTipoPessoa("MaxTipoPessoa").Value < 51 Then
                ProxSequencia = 51
            Else
                ProxSequencia = snpTipoPessoa("MaxTipoPessoa").Value + 1
            End If
            snpTipoPessoa.Close()
        End If
        Exit Function

TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select
    End Function
    ''' <summary>
    ''' Returns the form to its new-record state. Grava and Exclui stay disabled until the code
    ''' field's Leave handler enables them. Clearing the code first makes ProxSequencia query a new
    ''' code, and resetting locAlterou makes the next save an insert.
    ''' </summary>
    Private Sub Limpa_Form()
        On Error GoTo TrataErro

        mskinTipoPessoa.Text = ""
        mskdsTipoPessoa.Text = ""
        sbbButtonBar.ButtonEnabled("Grava") = False
        sbbButtonBar.ButtonEnabled("Exclui") = False
        mskinTipoPessoa.Enabled = True
        mskinTipoPessoa.Text = ProxSequencia()
        locAlterou = False

        Exit Sub

TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)

    End Sub

    Private Sub mskintipopessoa_ClickButton() Handles mskinTipoPessoa.ButtonClick

        On Error GoTo TrataErro

        ' glbItemSelect holds the lookup's choice; sending TAB moves focus off the code field,
        ' which raises its Leave handler and loads the chosen record.
        Call funConsultaTabela("TipoPessoa")
        Call supVoltaCampo(mskinTipoPessoa)
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskinTipoPessoa.Text = glbItemSelect
            SendKeys("{TAB}", False)
        Else
            Call supLimpaForm(Me)
        End If
        Exit Sub

TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Loads the record for the typed code and locks the code field so the key cannot change while
    ''' editing; Limpa_Form unlocks it again.
    ''' </summary>
    Private Sub mskinTipopessoa_Leave() Handles mskinTipoPessoa.Leave

        On Error GoTo TrataErro

        If Not supValidaCampo(mskinTipoPessoa) OrElse Not supCampoPreenchido(mskinTipoPessoa) Then Exit Sub
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        glbSQL = "Select * from TipoPessoa where inTipoPessoa = " & mskinTipoPessoa.Text
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpTipoPessoa) Then Exit Sub
        ' A found row fills the description and sets locAlterou, so Grava will update it instead
        ' of inserting.
        If snpTipoPessoa.EOF = False Then
            mskdsTipoPessoa.Text = snpTipoPessoa("dsTipoPessoa").Value
            locAlterou = True
            If snpTipoPessoa("inTipoPessoa").Value > 50 Then
                sbbButtonBar.ButtonEnabled("Exclui") = True
                sbbButtonBar.ButtonEnabled("Grava") = True
            End If
        End If
        ' Codes above 50 get Grava and Exclui even when no row exists, allowing a new code to be
        ' inserted. Codes up to 50 keep the buttons as Limpa_Form left them, disabled.
        If CDbl(mskinTipoPessoa.Text) > 50 Then
            sbbButtonBar.ButtonEnabled("Exclui") = True
            sbbButtonBar.ButtonEnabled("Grava") = True
        End If
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        snpTipoPessoa.Close()
        mskinTipoPessoa.Enabled = False
        Exit Sub

TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select

    End Sub
    Private Sub mskdsTipoPessoa_Leave() Handles mskdsTipoPessoa.Leave

        On Error GoTo TrataErro

        If Not supValidaCampo(mskdsTipoPessoa) Then Exit Sub
        If Not supCampoPreenchido(mskdsTipoPessoa) Then Exit Sub
        ' Trims the description and capitalizes only its first letter, leaving the rest untouched.
        ' Example: "  casado civil " becomes "Casado civil".
        mskdsTipoPessoa.Text = UCase(Strings.Left(Trim(mskdsTipoPessoa.Text), 1)) & Mid(Trim(mskdsTipoPessoa.Text), 2)
        Exit Sub

TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select

    End Sub

End Class
