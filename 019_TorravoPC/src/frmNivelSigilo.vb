' Maintains NivelSigilo records through a form. Leaving the code field mskcdNivelSigilo loads the
' record through NivelSigiloBLL, fills the description and the linked TJE code, locks the code
' field, and enables Grava and Exclui depending on whether the record exists. The TJE code field
' is checked on its own against TJE_NivelSigiloBLL. Grava and Exclui each run their BLL call
' inside a transaction, commit on success, roll back otherwise, and then clear the form. Every
' handler shares one error pattern: a supVerificaErro result of 1 re-runs the failing statement, 2
' clears the form, and any other value ends the Sub.
Imports LannoLia
Imports VisualBasic6_Support
Imports VBLibrary.VBRUN.MousePointerConstants

Friend Class frmNivelSigilo

    ''' <summary>
    ''' The lookup opens on "TJE_NivelSigilo". A non-empty glbItemSelect is treated as a selection,
    ''' and its value is taken from supRetiraRetorno; an empty one leaves the field untouched.
    ''' </summary>
    Private Sub mskcdNivelSigiloTJE_ClickButton() Handles mskcdNivelSigiloTJE.ButtonClick
        On Error GoTo TrataErro

        funConsultaTabela("TJE_NivelSigilo")

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskcdNivelSigiloTJE.Text = supRetiraRetorno()
            ' The Tab moves focus out of the field, which raises mskcdNivelSigiloTJE_Leave, so a
            ' code picked from the lookup is validated exactly like a typed one.
            SendKeys("{Tab}", False)
        End If

        Exit Sub
TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Checks the typed TJE code. A code that is not found produces a warning and returns focus to
    ''' the field. A code that is found gets its dsNivelSigiloTJE shown as the field's Description.
    ''' </summary>
    Private Sub mskcdNivelSigiloTJE_Leave() Handles mskcdNivelSigiloTJE.Leave
        Dim arTJE_NivelSigilo As New TJE_NivelSigiloBLL
        Dim inErro As Boolean

        On Error GoTo TrataErro

        If Not supValidaCampo(Me.mskcdNivelSigiloTJE) Then Exit Sub


        Call arTJE_NivelSigilo.subCarregaNivelSigilo(mskcdNivelSigiloTJE.Text, "")

        If Not arTJE_NivelSigilo.funExisteNivelSigilo(inErro) Then
            arTJE_NivelSigilo = Nothing

            ' When inErro is set, the code treats it as a load failure: it shows the critical
            ' message and sends Ctrl+F4 before the not-found message.
            If inErro Then
                supSMsgBox("Ocorreu um problema ao carregar os dados de nível de sigilo.", vbCritical)
                SendKeys("^{F4}", False)
            End If
            supSMsgBox("Nível de sigilo do TJE não existente!", vbExclamation)
            supVoltaCampo(Me.mskcdNivelSigiloTJE)
            Exit Sub
        End If

        mskcdNivelSigiloTJE.Description = arTJE_NivelSigilo.dsNivelSigiloTJE
CleanUp:
        arTJE_NivelSigilo = Nothing
        Exit Sub
TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' The order of steps is: permission, user confirmation, re-read of the record, authorization,
    ''' then the transaction. The re-read catches a record that disappeared after it was loaded.
    ''' </summary>
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        Dim arNivelSigilo As NivelSigiloBLL
        Dim inErro As Boolean

        On Error GoTo TrataErro

        If Not supPermiteExclusao(Me, False, True) Then Exit Sub

        If Not supConfirmaExclusao() Then Exit Sub

        arNivelSigilo = New NivelSigiloBLL
        Call arNivelSigilo.subCarregaNivelSigilo(mskcdNivelSigilo.Text, "", "")
        If Not arNivelSigilo.funExisteNivelSigilo(inErro) Then
            arNivelSigilo = Nothing

            If inErro Then
                supSMsgBox("Ocorreu um problema ao carregar os dados de nível de sigilo.", vbCritical)
                SendKeys("^{F4}", False)
            End If

            supSMsgBox("Registro foi excluído por outro usuário!", vbInformation)
            supLimpaForm(Me)
            Exit Sub
        End If

        Screen6.MousePointer = vbHourglass
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then
            Screen6.MousePointer = vbDefault
            Exit Sub
        End If

        ' The log entry is written before the delete. If either step fails, the whole transaction
        ' is rolled back, so a delete is never committed without its log entry. For example, code
        ' 7 logs "EXC NivelSigilo-idNivelSigilo:7".
        supBeginTrans()

        If Not supLogAtualizacao(mdiPrincipal.mnuArqTabArea, "EXC NivelSigilo-idNivelSigilo:" & Me.mskcdNivelSigilo.Text) Then
            supRollback()
        ElseIf Not arNivelSigilo.funExclui Then
            supRollback()
        Else
            supCommitTrans()
        End If

        ' The form is cleared after both commit and rollback, and a failed delete shows no
        ' message.
        supLimpaForm(Me)

        Screen6.MousePointer = vbDefault

CleanUp:
        arNivelSigilo = Nothing
        Exit Sub

TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Dim arNivelSigilo As NivelSigiloBLL

        If Not supCampoPreenchido(Me.mskdsNivelSigilo) Then Exit Sub
        If Not supPermiteGravacao(Me, False, True) Then Exit Sub

        On Error GoTo TrataErro

        ' If authorization is refused, the handler exits before supBeginTrans, so no transaction
        ' is left open.
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then Exit Sub

        supBeginTrans()

        Screen6.MousePointer = vbHourglass

        arNivelSigilo = New NivelSigiloBLL
        ' All three fields go to the BLL object, and funAtualiza's Boolean result decides between
        ' rollback and commit.
        Call arNivelSigilo.subCarregaNivelSigilo(mskcdNivelSigilo.Text, mskcdNivelSigiloTJE.Text, mskdsNivelSigilo.Text)

        If Not arNivelSigilo.funAtualiza() Then
            supRollback()
            supSMsgBox("Não foi possível realizar a gravação dos dados de Nível de Sigilo.", vbExclamation)
        Else
            ' The pointer is reset before the commit so the success message appears with the
            ' normal cursor.
            Screen6.MousePointer = vbDefault
            supCommitTrans()
            supSMsgBox("Nível de Sigilo gravado com sucesso.", vbInformation)
        End If
        supLimpaForm(Me)
        Screen6.MousePointer = vbDefault

CleanUp:
        arNivelSigilo = Nothing
        Exit Sub
TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Resets the form and puts focus back on the code field, which Limpa_Form has just re-enabled,
    ''' ready for a new key.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        On Error GoTo TrataErro

        Call Limpa_Form()
        supVoltaCampo(Me.mskcdNivelSigilo)
        Exit Sub
TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Help ids and button permissions are applied first, then the form is centred and reset to its
    ''' empty state.
    ''' </summary>
    Private Sub Form_Load()
        On Error GoTo TrataErro

        Call subPoeHelpContexIdObjetos(Me)
        supAtribuiPermissaoBotoes(Me)
        supCentralizaForm(Me)
        Call Limpa_Form()

        Screen6.MousePointer = vbDefault
        Exit Sub
TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub
    ''' <summary>
    ''' Both buttons are disabled and the code field is re-enabled. This undoes the lock that
    ''' mskcdNivelSigilo_Leave places on the key.
    ''' </summary>
    Private Sub Limpa_Form()
        On Error GoTo TrataErro

        mskcdNivelSigilo.Clear()
        mskdsNivelSigilo.Clear()
        mskcdNivelSigiloTJE.Clear()
        subHabilitaBotoes(False, False)
        mskcdNivelSigilo.Enabled = True
        Exit Sub
TrataErro:
        Screen6.MousePointer = vbDefault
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
    ''' Unlike the TJE lookup, an empty selection here clears the whole form.
    ''' </summary>
    Private Sub mskcdNivelSigilo_ClickButton() Handles mskcdNivelSigilo.ButtonClick
        On Error GoTo TrataErro

        funConsultaTabela("NivelSigilo")

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskcdNivelSigilo.Text = supRetiraRetorno()
            SendKeys("{TAB}", False)
        Else
            supLimpaForm(Me)
        End If

CleanUp:
        Exit Sub
TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Runs only for a valid, non-empty code. An existing record fills the other fields and enables
    ''' both buttons. An unknown code enables only Grava, so the entry is treated as a new record.
    ''' In both cases the code field is then locked until Limpa_Form runs.
    ''' </summary>
    Private Sub mskcdNivelSigilo_Leave() Handles mskcdNivelSigilo.Leave
        Dim arNivelSigilo As NivelSigiloBLL
        Dim inErro As Boolean

        On Error GoTo TrataErro

        If Not supValidaCampo(Me.mskcdNivelSigilo) Then Exit Sub
        If Not supCampoPreenchido(Me.mskcdNivelSigilo) Then Exit Sub

        Screen6.MousePointer = vbHourglass

        arNivelSigilo = New NivelSigiloBLL
        Call arNivelSigilo.subCarregaNivelSigilo(mskcdNivelSigilo.Text, "", "")

        If arNivelSigilo.funExisteNivelSigilo(inErro) Then
            mskdsNivelSigilo.Text = arNivelSigilo.dsNivelSigilo
            mskcdNivelSigiloTJE.Text = arNivelSigilo.cdNivelSigiloTJE
            ' The TJE description is read through the TJE_NivelSigilo object carried by the loaded
            ' record, so no separate TJE lookup is needed.
            mskcdNivelSigiloTJE.Description = arNivelSigilo.TJE_NivelSigilo.dsNivelSigiloTJE
            subHabilitaBotoes(True, True)
        Else
            subHabilitaBotoes(True, False)
        End If

        arNivelSigilo = Nothing

        ' inErro is checked after the branch, so the fields and buttons have already been set when
        ' the critical message appears.
        If inErro Then
            supSMsgBox("Ocorreu um problema ao carregar os dados de nível de sigilo.", vbCritical)
            SendKeys("^{F4}", False)
        End If

        mskcdNivelSigilo.Enabled = False
        Screen6.MousePointer = vbDefault
        Exit Sub
TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskdsNivelSigilo_Leave() Handles mskdsNivelSigilo.Leave
        On Error GoTo TrataErro
        If Not supValidaCampo(Me.mskdsNivelSigilo) Then Exit Sub
        If Not supCampoPreenchido(Me.mskdsNivelSigilo) Then Exit Sub

        ' Trims the text and upper-cases only its first character, leaving the rest as typed. For
        ' example, "  abc Def " becomes "Abc Def".
        mskdsNivelSigilo.Text = UCase(Strings.Left(Trim(mskdsNivelSigilo.Text), 1)) & Mid(Trim(mskdsNivelSigilo.Text), 2)
        Exit Sub
TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub


    ''' <summary>
    ''' The first argument controls Grava and the second controls Exclui. The form uses (False,
    ''' False) when cleared, (True, False) for a new code and (True, True) for an existing record.
    ''' </summary>
    Private Sub subHabilitaBotoes(ByVal parinHabilitaGrava As Boolean, ByVal parinHabilitaExclui As Boolean)
        sbbButtonBar.ButtonEnabled("Grava") = parinHabilitaGrava
        sbbButtonBar.ButtonEnabled("Exclui") = parinHabilitaExclui
    End Sub

End Class
