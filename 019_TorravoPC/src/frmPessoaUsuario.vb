' Maintains the one-to-one link between a person code and a user code in the PessoaUsuario table.
' Leaving the person field looks up the person's name and any user already linked, and enables the
' Grava and Exclui buttons; Limpa_Form disables them again. Grava scans every PessoaUsuario row to
' reject a person already tied to another user, or a user already tied to another person, and then
' inserts or updates inside a logged transaction. Exclui refuses while AgendaCustomizacao has rows
' for the person; otherwise it logs and deletes the pair in a transaction.
Imports VBLibrary
Imports LannoLia
Imports VisualBasic6_Support

Friend Class frmPessoaUsuario
    Inherits PrilaLio.SUForm
    ''' <summary>
    ''' True only when the exact person/user pair already exists, so Grava updates instead of
    ''' inserting. Grava sets it afresh from its scan on each save; Limpa_Form resets it.
    ''' </summary>
    Dim locAlterou As Boolean

    ''' <summary>
    ''' Checks permission, confirmation and dependent rows before any transaction starts, so an
    ''' early refusal needs no rollback. After supBeginTrans, a failed log entry or delete rolls
    ''' back before anything is committed.
    ''' </summary>
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        Dim Rst As DAORecordset
        On Error GoTo PegaErro

        If Not supPermiteExclusao(Me, False, True) Then Exit Sub
        If Not supConfirmaExclusao() Then supVoltaCampo(mskcdPessoa) : Exit Sub
        glbSQL = "SELECT * FROM AgendaCustomizacao "
        glbSQL = glbSQL & " WHERE cdPessoa = " & CStr(Val(mskcdPessoa.Text))
        If Not supCreateRecordset(glbSQL, 0UI, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, Rst) Then
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault : Exit Sub
        End If
        ' Any AgendaCustomizacao row for this person blocks the delete and returns focus to the
        ' person field.
        If Rst.EOF = False Then
            supSMsgBox("Não é possível excluir o vínculo. Existem Agendas Customizadas para esta pessoa!", vbExclamation)
            supVoltaCampo(mskcdPessoa) : Exit Sub
        End If
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then Exit Sub
        supBeginTrans()
        glbSqlLog = "EXC PessoaUsuario-cdPessoa:" & mskcdPessoa.Text & ", cdUsuario:" & mskcdUsuario.Text
        If Not supLogAtualizacao(mdiPrincipal.mnuArqParPessoaUsuario, glbSqlLog) Then
            supRollback() : Exit Sub
        End If
        glbSQL = "DELETE FROM PessoaUsuario WHERE cdPessoa = " & CStr(Val(mskcdPessoa.Text))
        glbSQL = glbSQL & " AND cdUsuario = " & CStr(Val(mskcdUsuario.Text))
        ' The execute call's result is compared with zero here, and a value greater than zero
        ' rolls the transaction back.
        If supCreateRecordset(glbSQL, 0UI, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) > 0L Then
            supRollback() : Exit Sub
        End If
        supCommitTrans()
        supLimpaForm(Me)
        Exit Sub
PegaErro:
        ' supVerificaErro decides the recovery: 1 retries the failing statement through Resume, 2
        ' clears the form, and any other value simply leaves the handler.
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Both codes must be filled in before the table is scanned, and the scan decides between
    ''' insert and update.
    ''' </summary>
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Dim Rst As DAORecordset

        If Not supCampoPreenchido(mskcdPessoa) Then Exit Sub
        If Not supCampoPreenchido(mskcdUsuario) Then Exit Sub

        If Not supPermiteGravacao(Me, False, True) Then Exit Sub

        On Error GoTo PegaErro
        ' Reads the whole table because the one-to-one rule is checked against every existing
        ' link, not just this person's.
        glbSQL = "SELECT * FROM PessoaUsuario"
        If Not supCreateRecordset(glbSQL, 0UI, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, Rst) Then
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault : Exit Sub
        End If
        ' Reset before the scan so a result from an earlier save cannot carry over.
        locAlterou = False
        If Rst.EOF = False Then
            While Rst.EOF = False
                ' The numeric column values are compared with the text of the fields. For example,
                ' with person 5 linked to user 3: entering 5 and 7 fails here, entering 8 and 3
                ' fails at the next check, and entering 5 and 3 sets locAlterou.
                If Val(Rst.Item("cdPessoa").Value) = mskcdPessoa.Text And Val(Rst.Item("cdusuario").Value) <> mskcdUsuario.Text Then
                    supSMsgBox("Vínculo não permitido. Pessoa já está vinculada a um usuário!", vbExclamation)
                    Rst.Close() : Exit Sub
                End If
                If Val(Rst.Item("cdPessoa").Value) <> mskcdPessoa.Text And Val(Rst.Item("cdusuario").Value) = mskcdUsuario.Text Then
                    supSMsgBox("Vínculo não permitido. Usuário já está vinculado a uma pessoa!", vbExclamation)
                    Rst.Close() : Exit Sub
                End If
                If Val(Rst.Item("cdPessoa").Value) = mskcdPessoa.Text And Val(Rst.Item("cdusuario").Value) = mskcdUsuario.Text Then
                    locAlterou = True
                End If
                Rst.MoveNext()
            End While
        End If

        ' Authorization is checked only after the scan has accepted the pair.
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then Exit Sub
        supBeginTrans()
        ' The table lock is taken inside the transaction, so a failed lock just rolls back.
        If Not funBloqueiaQualquerBanco(Nothing, "PessoaUsuario") Then supRollback() : Exit Sub
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        'Grava Pessoa
        If locAlterou = False Then
            If Not supLogAtualizacao(mdiPrincipal.mnuArqParPessoaUsuario, "INC PESSOAUSUARIO-cdPessoa:" & mskcdPessoa.Text & ", CdUsuario:" & mskcdUsuario.Text) Then
                supRollback() : Exit Sub
            End If
            glbSQL = "INSERT INTO PessoaUsuario ("
            glbSQL = glbSQL & "cdPessoa, "
            glbSQL = glbSQL & "cdUsuario) "
            glbSQL = glbSQL & "VALUES ("
            glbSQL = glbSQL & CStr(Val(mskcdPessoa.Text))
            glbSQL = glbSQL & ", " & CStr(Val(mskcdUsuario.Text))
            glbSQL = glbSQL & ")"
            If Not supCreateRecordset(glbSQL, 0UI, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                supRollback() : Exit Sub
            End If
        Else
            If Not supLogAtualizacao(mdiPrincipal.mnuArqParPessoaUsuario, "ALT PESSOAUSUARIO-cdPessoa:" & mskcdPessoa.Text & ", CdUsuario:" & mskcdUsuario.Text) Then
                supRollback() : Exit Sub
            End If
            ' locAlterou is true only when the exact pair was found, so this writes the same user
            ' code back to the person under an ALT log entry.
            glbSQL = "UPDATE PessoaUsuario SET "
            glbSQL = glbSQL & "cdUsuario = " & CStr(Val(mskcdUsuario.Text))
            glbSQL = glbSQL & " WHERE "
            glbSQL = glbSQL & "cdPessoa = " & CStr(Val(mskcdPessoa.Text))
            If Not supCreateRecordset(glbSQL, 0UI, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                supRollback() : Exit Sub
            End If
        End If
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        supCommitTrans()
        supLimpaForm(Me)
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault : Exit Sub
PegaErro:
        ' Restores the pointer first because the hourglass may have been set before the error.
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Clears the form and puts focus back on the person field so a new entry starts there.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        On Error GoTo PegaErro

        Limpa_Form()
        supVoltaCampo(mskcdPessoa)
        Exit Sub
PegaErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select
    End Sub

    Private Sub Limpa_Form()
        On Error GoTo PegaErro

        mskcdPessoa.Text = ""
        mskcdUsuario.Text = ""
        lblNmPessoa.Caption = ""
        lblnmUsuario.Caption = ""
        ' Grava and Exclui stay disabled until mskcdPessoa_Leave accepts a person.
        sbbButtonBar.ButtonEnabled("Grava") = False
        sbbButtonBar.ButtonEnabled("Exclui") = False
        locAlterou = False
        Exit Sub
PegaErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select
    End Sub

    Private Sub Form_Load()
        On Error GoTo PegaErro

        subPoeHelpContexIdObjetos(Me)
        supAtribuiPermissaoBotoes(Me)
        supTornaLabelTransparente(Me)
        ' Centres the form inside mdiPrincipal. For example, a ScaleHeight of 6000 and a Height of
        ' 2000 give a Top of 2000.
        Top = mdiPrincipal.ScaleHeight / 2 - Height / 2
        Left = mdiPrincipal.ScaleWidth / 2 - Width / 2
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub
PegaErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select
    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)

    End Sub

    Private Sub mskcdPessoa_ClickButton() Handles mskcdPessoa.ButtonClick
        On Error GoTo PegaErro
        ' The lookup leaves its choice in glbItemSelect. An empty value means nothing was picked,
        ' so the field is left unchanged.
        funConsultaTabela("Pessoa_Usuario")
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskcdPessoa.Text = glbItemSelect
            ' Sending Tab moves focus off the field, which raises mskcdPessoa_Leave and runs the
            ' name and link lookup.
            SendKeys("{Tab}", False)
        End If
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub
PegaErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskcdPessoa_Leave() Handles mskcdPessoa.Leave
        Dim Rst As DAORecordset

        On Error GoTo PegaErro
        ' Clears the person name and the user fields first, so a user linked to a previous person
        ' is never shown with the new one.
        lblNmPessoa.Caption = ""
        mskcdUsuario.Text = ""
        lblnmUsuario.Caption = ""
        ' If validation fails, the handler exits before the buttons are enabled.
        If Not supValidaCampo(mskcdPessoa) Then Exit Sub
        lblNmPessoa.Caption = ProcuraPessoa(mskcdPessoa.Text)
        ' A code that is filled in but has no name means the person does not exist, and focus is
        ' sent back to the field.
        If lblNmPessoa.Caption = "" And mskcdPessoa.Text <> "" Then
            supSMsgBox("Pessoa não cadastrada!", vbExclamation)
            supVoltaCampo(mskcdPessoa) : Exit Sub
        End If
        ' A blank person code skips the query but still enables the buttons; Grava rejects it
        ' later through supCampoPreenchido.
        If mskcdPessoa.Text <> "" Then
            glbSQL = "SELECT * FROM PessoaUsuario "
            glbSQL = glbSQL & " WHERE cdPessoa = " & CStr(Val(mskcdPessoa.Text))
            If Not supCreateRecordset(glbSQL, 0UI, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, Rst) Then
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault : Exit Sub
            End If
            If Rst.EOF() = False Then
                ' Showing the existing link means saving without changing the user follows Grava's
                ' update path.
                mskcdUsuario.Text = Rst.Item("cdusuario").Value
                lblnmUsuario.Caption = ProcuraUsuario(Rst.Item("cdusuario").Value)
            End If
            Rst.Close()
        End If
        sbbButtonBar.ButtonEnabled("Grava") = True
        sbbButtonBar.ButtonEnabled("Exclui") = True
        Exit Sub
PegaErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskcdUsuario_ClickButton() Handles mskcdUsuario.ButtonClick
        On Error GoTo PegaErro

        ' Same lookup-and-Tab pattern as the person field, here driving mskcdUsuario_Leave.
        funConsultaTabela("Usuario_Pessoa")
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskcdUsuario.Text = glbItemSelect
            SendKeys("{Tab}", False)
        End If
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub
PegaErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Checks only that the user exists; whether the user is free is decided later by Grava's scan.
    ''' </summary>
    Private Sub mskcdUsuario_Leave() Handles mskcdUsuario.Leave
        On Error GoTo PegaErro
        If Not supValidaCampo(mskcdUsuario) Then Exit Sub
        If mskcdUsuario.Text <> "" Then
            lblnmUsuario.Caption = ProcuraUsuario(mskcdUsuario.Text)
            If lblnmUsuario.Caption = "" And mskcdUsuario.Text <> "" Then
                supSMsgBox("Usuário não cadastrado!", vbExclamation)
                supVoltaCampo(mskcdUsuario) : Exit Sub
            End If
        Else
            ' A blank user code only clears the name, and the empty field is rejected by Grava.
            lblnmUsuario.Caption = ""
        End If
        Exit Sub
PegaErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
