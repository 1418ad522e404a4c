' Maintains the TipoPrefixoPasta table through a form with a code field and a description field.
' The code is either looked up, typed, or proposed as the next sequence, and the description is
' then loaded from the table. Grava inserts or updates the row, and Exclui deletes it. Each runs
' in a database transaction with an audit log entry, and commits only when both the SQL and the
' log succeed. The shared flag locAlterou records whether the code on screen is an existing row.
' Codes referenced by any Processo row cannot be edited or deleted.
Imports IXRORA.Controlador.ControllerPC
Imports IXRORA.Dominio.Enums
Imports LannoLia
Imports VisualBasic6_Support
Imports VBLibrary.VBRUN.MousePointerConstants


Friend Class frmTipoPrefixoPasta

    ''' <summary>
    ''' True once the code on screen has been matched to an existing row, either by the lookup
    ''' button or by leaving the code field with a description found. Grava uses it to choose
    ''' UPDATE/"ALT" over INSERT/"INC", and Limpa_Form resets it to False.
    ''' </summary>
    Private locAlterou As Boolean

    ''' <summary>
    ''' Permission, confirmation and authorization are all checked before supBeginTrans, so a
    ''' refusal leaves no transaction open. After the delete the form is cleared whether the
    ''' transaction committed or rolled back.
    ''' </summary>
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui

        On Error GoTo Erro_sbbButtonBar_Exclui

        'Verifica se o usuário tem permissão de exclusão para este registro:
        If Not supPermiteExclusao(Me, False, True) Then Exit Sub

        'Solicita confirmação de exclusão:
        If Not supConfirmaExclusao() Then Exit Sub

        Screen6.MousePointer = vbHourglass

        'Checar autorização do usuário:
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then
            Screen6.MousePointer = vbDefault
            Exit Sub
        End If

        'Inicia Transação de Banco:
        supBeginTrans()

        ' The code is placed in the SQL as a bare numeric literal, without quotes.
        glbSQL = "DELETE FROM TipoPrefixoPasta WHERE cdTipoPrefixoPasta = " & mskcdTipoPrefixoPasta.Text
        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then

            supRollback() 'Desfaz Transação de Banco
        Else

            ' The log write is inside the same transaction, so a failed log entry also rolls back
            ' the delete.
            If Not supLogAtualizacao(mdiPrincipal.mnuTipoPrefixoPasta, "EXC TipoPrefixoPasta-cdTipoPrefixoPasta:" & mskcdTipoPrefixoPasta.Text) Then

                supRollback() 'Desfaz Transação de Banco
            Else

                supCommitTrans() 'Efetiva Transação de Banco

            End If

        End If

        supLimpaForm(Me)

        Screen6.MousePointer = vbDefault

        Exit Sub

' supVerificaErro returning 1 retries the failing statement with Resume, and 2 clears the form.
' Any other value simply ends the sub. The other handlers in this form follow the same pattern.
Erro_sbbButtonBar_Exclui:

        Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)

            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select

    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava

        Dim vlMensagemDeErro As String = ""

        'Verifica se algum campo obrigatório não foi preenchido:
        If Not supCampoPreenchido(mskdsTipoPrefixoPasta) Then Exit Sub

        'Verifica se o usuário tem permissão de inclusão ou alteração para este registro:
        If Not supPermiteGravacao(Me, False, True) Then Exit Sub

        On Error GoTo Erro_sbbButtonBar_Grava

        vlMensagemDeErro = ""

        'Checar autorização do usuário:
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then Exit Sub

        'Inicia Transação de Banco:
        supBeginTrans()

        ' The table lock is taken inside the transaction before any write. If it fails, the
        ' rollback is followed by Continua, which clears the form.
        If Not funBloqueiaQualquerBanco(Nothing, "TipoPrefixoPasta") Then

            supRollback() 'Desfaz Transação de Banco

            GoTo Continua

        End If

        Screen6.MousePointer = vbHourglass

        ' The INSERT takes its code from the field, which Limpa_Form prefilled with ProxSequencia.
        ' The UPDATE changes only the description, because the code field is disabled once a
        ' record is resolved.
        If Not locAlterou Then
            glbSQL = "INSERT INTO TipoPrefixoPasta ("
            glbSQL = glbSQL & "cdTipoPrefixoPasta, "
            glbSQL = glbSQL & "dsTipoPrefixoPasta) "
            glbSQL = glbSQL & "VALUES ("
            glbSQL = glbSQL & mskcdTipoPrefixoPasta.Text
            glbSQL = glbSQL & ", """ & supDuplicaAspas(mskdsTipoPrefixoPasta.Text) & """"
            glbSQL = glbSQL & ")"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then

                supRollback() 'Desfaz Transação de Banco
                GoTo Continua
            End If
        Else
            glbSQL = "UPDATE TipoPrefixoPasta SET "
            glbSQL = glbSQL & "dsTipoPrefixoPasta = """ & supDuplicaAspas(mskdsTipoPrefixoPasta.Text) & """"
            glbSQL = glbSQL & " WHERE "
            glbSQL = glbSQL & "cdTipoPrefixoPasta = " & mskcdTipoPrefixoPasta.Text
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then

                supRollback() 'Desfaz Transação de Banco
                GoTo Continua
            End If
        End If

        'Log de Atualização da Tabela TipoPrefixoPasta:
        If Not supLogAtualizacao(mdiPrincipal.mnuTipoPrefixoPasta, If(locAlterou, "ALT", "INC") & " TipoPrefixoPasta-cdTipoPrefixoPasta:" & mskcdTipoPrefixoPasta.Text) Then

            supRollback() 'Desfaz Transação de Banco

        Else

            ' On success the sub commits, clears the form and exits before Continua, so the form
            ' is cleared only once.
            Screen6.MousePointer = vbDefault

            supCommitTrans() 'Efetiva Transação de Banco

            If vlMensagemDeErro <> "" Then

                supSMsgBox(vlMensagemDeErro, vbInformation)

            End If

            supLimpaForm(Me)

            Exit Sub

        End If

' Control reaches here only after a rollback, which can follow a failed lock, a failed
' INSERT/UPDATE or a failed log entry.
Continua:

        supLimpaForm(Me)

        Screen6.MousePointer = vbDefault

        Exit Sub

Erro_sbbButtonBar_Grava:

        Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)

            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' This calls Limpa_Form rather than supLimpaForm so that a new proposed code is filled in
    ''' before focus returns to the code field.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

        On Error GoTo Erro_sbbButtonBar_Limpa

        Limpa_Form()
        supVoltaCampo(mskcdTipoPrefixoPasta)

        Exit Sub

Erro_sbbButtonBar_Limpa:

        Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)

            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' The form is centred in the main window's client area. For example, ScaleHeight 600 and
    ''' Height 200 give Top = 300 - 100 = 200.
    ''' </summary>
    Private Sub Form_Load()

        On Error GoTo Erro_Form_Load

        subPoeHelpContexIdObjetos(Me)
        supAtribuiPermissaoBotoes(Me)

        'Ajusta o Form na tela:
        Top = (mdiPrincipal.ScaleHeight / 2) - (Height / 2)
        Left = (mdiPrincipal.ScaleWidth / 2) - (Width / 2)

        Limpa_Form()

        Screen6.MousePointer = vbDefault

        Exit Sub

Erro_Form_Load:

        Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)

            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Returns the highest stored code plus one, with 0 passed as the fallback to supValorSQL. For
    ''' example, a maximum of 12 gives 13. The result is a Short, so codes stay within that range.
    ''' </summary>
    Private Function ProxSequencia() As Short

        On Error GoTo Erro_Function

        ProxSequencia = 1 + supValorSQL("SELECT MAX(cdTipoPrefixoPasta) MaxTipoPrefixoPasta FROM TipoPrefixoPasta", 512, glbDataBaseODBC, "MaxTipoPrefixoPasta", 0)

        Exit Function

Erro_Function:

        Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)

            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select

    End Function

    ''' <summary>
    ''' Resets the form to insert mode. Both buttons stay disabled until a code is resolved by the
    ''' lookup or by leaving the code field, and a new code is proposed.
    ''' </summary>
    Private Sub Limpa_Form()

        On Error GoTo Erro_Limpa_Form

        mskcdTipoPrefixoPasta.Text = ""
        mskdsTipoPrefixoPasta.Text = ""

        sbbButtonBar.ButtonEnabled("Grava") = False
        sbbButtonBar.ButtonEnabled("Exclui") = False

        mskcdTipoPrefixoPasta.Enabled = True
        mskdsTipoPrefixoPasta.Enabled = True

        mskcdTipoPrefixoPasta.Text = ProxSequencia()

        locAlterou = False

        Exit Sub

Erro_Limpa_Form:

        Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)

            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select

    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)

    End Sub

    ''' <summary>
    ''' A non-empty glbItemSelect means a row was chosen in the lookup. The two supRetiraRetorno
    ''' calls read the code first and then the description, so their order must match the lookup's
    ''' columns.
    ''' </summary>
    Private Sub mskcdTipoPrefixoPasta_ClickButton() Handles mskcdTipoPrefixoPasta.ButtonClick

        On Error GoTo Erro_mskcdTipoPrefixoPasta_ClickButton

        funConsultaTabela("TipoPrefixoPasta")

        If Not String.IsNullOrEmpty(glbItemSelect) Then

            mskcdTipoPrefixoPasta.Text = supRetiraRetorno()
            mskdsTipoPrefixoPasta.Text = supRetiraRetorno()

            locAlterou = True

            subHabilitaGravarExcluir()

        Else

            supVoltaCampo(mskcdTipoPrefixoPasta)

            Exit Sub

        End If

        ' Locking the code field keeps the key from changing after update mode has been chosen.
        mskcdTipoPrefixoPasta.Enabled = False

        Exit Sub

Erro_mskcdTipoPrefixoPasta_ClickButton:

        Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)

            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' A non-empty description means the code exists, so the form switches to update mode. An empty
    ''' description means a new code in insert mode. In both cases the code field is then locked.
    ''' </summary>
    Private Sub mskcdTipoPrefixoPasta_Leave() Handles mskcdTipoPrefixoPasta.Leave

        On Error GoTo Erro_mskcdTipoPrefixoPasta_Leave

        'Verifica preenchimento de campo:
        If Not supValidaCampo(mskcdTipoPrefixoPasta) Then Exit Sub

        'Verifica o preenchimento do campo:
        If Not supCampoPreenchido(mskcdTipoPrefixoPasta) Then Exit Sub

        Screen6.MousePointer = vbHourglass

        mskdsTipoPrefixoPasta.Text = supValorSQL("SELECT dsTipoPrefixoPasta FROM TipoPrefixoPasta WHERE cdTipoPrefixoPasta = " & mskcdTipoPrefixoPasta.Text, 512, glbDataBaseODBC, "dsTipoPrefixoPasta", "")
        locAlterou = mskdsTipoPrefixoPasta.Text <> ""

        Screen6.MousePointer = vbDefault

        mskcdTipoPrefixoPasta.Enabled = False

        subHabilitaGravarExcluir()

        Exit Sub

Erro_mskcdTipoPrefixoPasta_Leave:

        Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)

            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Trims the text and capitalizes only its first letter. For example, "  banco x " becomes
    ''' "Banco x".
    ''' </summary>
    Private Sub mskdsTipoPrefixoPasta_Leave() Handles mskdsTipoPrefixoPasta.Leave

        On Error GoTo Erro_mskdsTipoPrefixoPasta_Leave

        'Verifica preenchimento do campo:
        If Not supValidaCampo(mskdsTipoPrefixoPasta) Then Exit Sub

        'Verifica preenchimento do campo:
        If Not supCampoPreenchido(mskdsTipoPrefixoPasta) Then Exit Sub

        mskdsTipoPrefixoPasta.Text = UCase(Strings.Left(Trim(mskdsTipoPrefixoPasta.Text), 1)) & Mid(Trim(mskdsTipoPrefixoPasta.Text), 2)

        Exit Sub

Erro_mskdsTipoPrefixoPasta_Leave:

        Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)

            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' For an existing row, Grava and Exclui are both enabled only if no Processo references the
    ''' code. Otherwise the description is locked and focus moves to the button bar. For a new code,
    ''' only Grava is enabled, and Exclui keeps the disabled state set by Limpa_Form.
    ''' </summary>
    Private Sub subHabilitaGravarExcluir()

        Dim vlHabilitaGravarExcluir As Boolean

        If locAlterou Then

            ' CShort requires the code text to be numeric and within Short range.
            If funVerificaTipoPrefixoPasta(CShort(mskcdTipoPrefixoPasta.Text)) Then

                supSMsgBox("Existe(m) processo(s) que utiliza(m) este prefixo." & vbCrLf & "Não é permitido alterar ou excluir.", vbInformation)

                vlHabilitaGravarExcluir = False

                mskdsTipoPrefixoPasta.Enabled = False

                supVoltaCampo(sbbButtonBar)

            Else

                vlHabilitaGravarExcluir = True

            End If

            sbbButtonBar.ButtonEnabled("Exclui") = vlHabilitaGravarExcluir

        Else

            vlHabilitaGravarExcluir = True

        End If

        sbbButtonBar.ButtonEnabled("Grava") = vlHabilitaGravarExcluir

        If vlHabilitaGravarExcluir Then
            supVoltaCampo(mskdsTipoPrefixoPasta)
        End If

    End Sub

    ''' <summary>
    ''' Returns True when at least one Processo row uses the code. TOP 1 stops the query at the
    ''' first match.
    ''' </summary>
    Private Function funVerificaTipoPrefixoPasta(ByVal parcdTipoPrefixoPasta As Short) As Boolean

        funVerificaTipoPrefixoPasta = supExisteSQL("SELECT TOP 1 1 FROM Processo WHERE cdTipoPrefixoPasta = " & parcdTipoPrefixoPasta, 512, glbDataBaseODBC)

    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
