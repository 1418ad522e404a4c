' Maintains the TipoArquivo table (code cdArquivo, description dsArquivo, extension dsExtensao)
' through a form whose button bar drives saving, deleting and clearing. Limpa_Form empties the
' fields, proposes the next code from funProxCodArquivo and disables Grava and Exclui. Leaving the
' code field looks the code up: if the row exists it fills the fields and sets locAlterou, and in
' every successful case it locks the code field and enables Grava. Grava uses locAlterou to choose
' between INSERT and UPDATE, and Exclui re-reads and deletes the row; each runs inside a
' transaction that is rolled back when a step reports failure, and each ends by clearing the form.
' The recordset field snpTipoArquivo is reused by the lookup, save and delete handlers, which
' close it after use.
Option Strict Off
Option Explicit On

Imports VBLibrary
Imports PrilaLio
Imports LannoLia
Imports LannoLia.modTALMERIA

Partial Friend Class frmTipoArquivo
    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Shared recordset over TipoArquivo, opened by mskcdArquivo_Leave, sbbButtonBar_Grava and
    ''' sbbButtonBar_Exclui; each handler closes it on its normal path, so no handler expects it to
    ''' stay open between events.
    ''' </summary>
    Private snpTipoArquivo As VBLibrary.DAORecordset
    ''' <summary>
    ''' True only after mskcdArquivo_Leave finds an existing row for the typed code; Grava then runs
    ''' an UPDATE instead of an INSERT, and Limpa_Form resets it to False.
    ''' </summary>
    Private locAlterou As Boolean
    ''' <summary>
    ''' Marks the operation in progress: 0 while including, -1 while updating and 2 while deleting.
    ''' </summary>
    Private locInAlteracao As Short

    ''' <summary>
    ''' Both checks end the method whether they pass or fail, so anything they achieve comes from
    ''' inside supValidaCampo and supCampoPreenchido themselves.
    ''' </summary>
    Private Sub mskExtensao_Leave() Handles mskExtensao.Leave

        ' VERIFICAR CONSISTENCIA _____________________________________\
        If Not supValidaCampo(mskExtensao) Then
            Exit Sub
        End If

        ' VERIFICAR PREENCHIMENTO ____________________________________\
        If Not supCampoPreenchido(mskExtensao) Then
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Deletes the row whose code is shown. Permission to delete, user confirmation and user
    ''' authorization are checked before the transaction starts, and the row is re-read inside the
    ''' transaction before the DELETE runs.
    ''' </summary>
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui

        On Error GoTo ExclusaoErr

        '***************************************************************************
        '       Verifica se o botão Exclui deve estar disponível ou não
        '***************************************************************************

        If Not supPermiteExclusao(Me, False, True) Then
            ' Leaves before the hourglass is set, so no pointer reset is needed on this path.
            Exit Sub
        End If

        '***************************************************************************
        '       Obtém confirmação do usuário para exclusão de registro
        '***************************************************************************

        If Not supConfirmaExclusao() Then
            ' A refused confirmation leaves the form and its data as they are.
            Exit Sub
        End If

        '***************************************************************************
        '       Atribui ponteiro do mouse para ampulheta (aguardar)
        '***************************************************************************

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        '**************************************************************************
        '       Verifica permissão de acesso do usuário corrente
        '**************************************************************************

        If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then
            ' The hourglass was already set just above, so it is restored before leaving.
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        ' From here on, every early exit must call supRollback so the transaction opened here is
        ' closed.
        supBeginTrans() ' Inicia transação
        '***************************************************************************
        '       Cria recordset de exclusão
        '***************************************************************************

        glbSQL = "Select * from TipoArquivo where cdArquivo=" & Val(mskcdArquivo.Text)
        ' Val turns the masked text into a number for the SQL, so "12" gives 12 and an empty field
        ' gives 0.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpTipoArquivo) Then
            supRollback()
            GoTo DeuErro
        Else
            '***************************************************************************
            '       Verifica inexistência de registro
            '***************************************************************************

            If snpTipoArquivo.EOF Then
                ' EOF means another session removed the row after it was loaded; the transaction
                ' is rolled back and the form cleared, since there is nothing left to delete.
                supSMsgBox("Registro foi excluído por outro usuário!", vbInformation)
                snpTipoArquivo.Close()
                supRollback() ' Aborta transação
                supLimpaForm(Me)
                Exit Sub
            End If

            '***************************************************************************
            'Define que algum registro da tabela foi ou está sendo excluido
            ' Quando a rotina de exclusão estiver OK e sem erro: O valor da
            ' constante será "-1", assim ocorrendo o UPDATE normal.
            '***************************************************************************

            locInAlteracao = 2 ' Numero 2 -> Registro em processo de exclusão

            ' The change is logged inside the same transaction, so a failed log write aborts the
            ' delete as well.
            If Not supLogAtualizacao(My.Forms.mdiPrincipal.mnuTipoArquivo, "EXC TIPOARQUIVO-cdArquivo:" & mskcdArquivo.Text) Then
                supRollback() ' Aborta transação
                GoTo DeuErro
            End If

            '***************************************************************************
            '       Exclui registro corrente
            '***************************************************************************

            glbSQL = "Delete from TipoArquivo where cdArquivo = " & Val(mskcdArquivo.Text)
            ' RECORDSET_EXECUTE is used for statements that return no rows, so no recordset
            ' variable is passed here.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                supRollback()
                GoTo DeuErro
            End If

            ' Fecha recordset
            snpTipoArquivo.Close()
        End If

        '***************************************************************************
        '       Confirma transação
        '***************************************************************************
        supCommitTrans()

        '***************************************************************************
        '       Limpa tela
        '***************************************************************************
        supLimpaForm(Me)

        '***************************************************************************
        '       Atribui ponteiro do mouse para seta
        '***************************************************************************
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' The success path ends here so the DeuErro and ExclusaoErr labels below run only when
        ' jumped to.
        Exit Sub

' Reached by GoTo after supRollback has already run, so this block only resets the screen.
DeuErro:
        supLimpaForm(Me)
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

' Runtime errors land here. supVerificaErro decides the outcome: 1 retries the failing statement
' through Resume, 2 clears the form, and any other value simply ends the handler.
ExclusaoErr:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(ERR)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Saves the form: both text fields must be filled and saving must be allowed before the error
    ''' handler is armed. The table is then locked, and locAlterou chooses between including a new
    ''' row and updating the one that was loaded.
    ''' </summary>
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava

        ' Used only to test whether the typed code already exists before an insert.
        Dim snpAux As DAORecordset

        ' Holds a notice shown after commit when the code had to be replaced; it stays empty
        ' otherwise.
        Dim mensagemInclusao As String

        mensagemInclusao = ""

        ' VERIFICAR CONSISTENCIA _____________________________________\

        ' VERIFICAR PREENCHIMENTO ____________________________________\
        If Not supCampoPreenchido(mskdsArquivo) Then
            ' Both field checks happen before On Error is armed, so errors inside them are not
            ' caught by Form_ErrorHandler.
            Exit Sub
        End If
        If Not supCampoPreenchido(mskExtensao) Then
            Exit Sub
        End If

        ' VALIDAR ____________________________________________________\
        If Not supPermiteGravacao(Me, False, True) Then
            Exit Sub
        End If

        ' Errors from here on go to Form_ErrorHandler, which does not call supRollback itself.
        On Error GoTo Form_ErrorHandler

        mensagemInclusao = ""
        '*****************************************************************
        '       Verifica permissão de acesso do usuário corrente
        '*****************************************************************
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then
            Exit Sub
        End If

        supBeginTrans() ' Inicia transação

        ' Locks TipoArquivo inside the transaction so that the existence check and the
        ' highest-code lookup below see a stable table.
        If Not funBloqueiaQualquerBanco(Nothing, "TipoArquivo") Then
            supRollback() ' Aborta transação
            GoTo DeuErro
        End If

        'Aguarde
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' New record path: the typed code was not found when the code field was left.
        If Not locAlterou Then

            '****************************************************************
            ' NOVO CADASTRO
            '****************************************************************
            ' VERIFICAR CODIGO INEXISTENTE _______________________________\
            glbSQL = "Select * from TipoArquivo where cdArquivo=" & Val(mskcdArquivo.Text)
            ' Checks the code again inside the lock, since another session may have used it after
            ' the field was left.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpAux) Then
                supRollback() ' Aborta transação
                GoTo DeuErro
            Else
                ' A row with this code now exists, so a new code is derived from the current
                ' highest one.
                If Not snpAux.EOF Then
                    ' INCREMENTAR MASCARADO O CODIGO___________________\
                    glbSQL = "Select cdArquivo from TipoArquivo order by cdArquivo"
                    ' Ordered ascending so that MoveLast lands on the largest cdArquivo.
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpTipoArquivo) Then
                        supRollback() ' Aborta transação
                        GoTo DeuErro
                    Else
                        If Not snpTipoArquivo.EOF Then
                            ' After MoveLast the current row holds the highest code in the table.
                            snpTipoArquivo.MoveLast(0)
                            ' Example: the typed code 5 is taken and the highest stored code is 9,
                            ' so the field becomes 10 and the notice reads "Novo código do Tipo de
                            ' Arquivo: 10".
                            If (snpTipoArquivo("cdArquivo").Value + 1) <> Val(mskcdArquivo.Text) Then
                                mskcdArquivo.Text = (snpTipoArquivo("cdArquivo").Value + 1)
                                mensagemInclusao = "Novo código do Tipo de Arquivo: " & mskcdArquivo.Text
                            End If
                        End If
                        snpTipoArquivo.Close()
                    End If
                End If
                snpAux.Close()
            End If

            ' The log entry below uses the possibly replaced code, so it matches the row actually
            ' inserted.
            locInAlteracao = 0

            '****************************************************************
            'INCLUSÃO
            '****************************************************************
            If Not supLogAtualizacao(My.Forms.mdiPrincipal.mnuTipoArquivo, "INC TIPOARQUIVO-cdArquivo:" & mskcdArquivo.Text) Then
                supRollback() ' Aborta transação
                GoTo DeuErro
            End If

            ' The code is written as a bare number through Val, and both text values pass through
            ' supDuplicaAspas before being wrapped in double-quote characters (Chr(34)).
            glbSQL = "INSERT INTO TipoArquivo ("
            glbSQL = glbSQL & "cdArquivo, "
            glbSQL = glbSQL & "dsArquivo, "
            glbSQL = glbSQL & "dsExtensao) "
            glbSQL = glbSQL & "VALUES ("
            glbSQL = glbSQL & Val(mskcdArquivo.Text)
            glbSQL = glbSQL & ", " & Chr(34) & Trim(supDuplicaAspas(mskdsArquivo.Text)) & Chr(34)
            ' The extension is stored upper-cased and trimmed, so " txt" is saved as "TXT".
            glbSQL = glbSQL & ", " & Chr(34) & Trim(UCase(supDuplicaAspas(mskExtensao.Text))) & Chr(34)
            glbSQL = glbSQL & ")"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                supRollback() ' Aborta transação
                GoTo DeuErro
            End If

        Else

            '****************************************************************
            ' ALTERAR CADASTRO
            '****************************************************************
            locInAlteracao = -1

            If Not supLogAtualizacao(My.Forms.mdiPrincipal.mnuTipoArquivo, "ALT TIPOARQUIVO-cdArquivo:" & mskcdArquivo.Text) Then
                supRollback() ' Aborta transação
                GoTo DeuErro
            End If


            ' The key cdArquivo cannot change here, because the code field is disabled once a
            ' record is loaded; only the description and extension are rewritten.
            glbSQL = "UPDATE TipoArquivo SET "
            glbSQL = glbSQL & "dsarquivo = " & Chr(34) & Trim(supDuplicaAspas(mskdsArquivo.Text)) & Chr(34)
            glbSQL = glbSQL & ", dsExtensao = " & Chr(34) & Trim(UCase(supDuplicaAspas(mskExtensao.Text))) & Chr(34)
            glbSQL = glbSQL & " WHERE "
            glbSQL = glbSQL & "cdArquivo = " & Val(mskcdArquivo.Text)

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                supRollback() ' Aborta transação
                GoTo DeuErro
            End If

        End If

        ' The pointer is reset before commit so that the notice below is shown with a normal
        ' cursor.
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        supCommitTrans() ' Confirma transação

        ' Shown only after the commit succeeds, so the code the user is told about is the one that
        ' was stored.
        If mensagemInclusao <> "" Then supSMsgBox(mensagemInclusao, vbInformation) ' Exibe código gerado automaticamente

        supLimpaForm(Me)

        Exit Sub


' Reached by GoTo after supRollback has already run, so only the screen is reset here.
DeuErro:

        '   Limpa tela
        supLimpaForm(Me)

        '   Atribui seta para o ponteiro do mouse
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

' Runtime errors land here: 1 from supVerificaErro resumes at the failing statement, 2 clears the
' form, and any other value just ends the method.
Form_ErrorHandler:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(ERR)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Resets the form to its new-record state and puts focus back on the code field.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

        On Error GoTo Form_ErrorHandler

        ' Limpando form
        Limpa_Form()
        ' Focus returns to the code field because Limpa_Form has just re-enabled it and filled it
        ' with a fresh code.
        supVoltaCampo(mskcdArquivo)

        Exit Sub

Form_ErrorHandler:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(ERR)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Prepares the form: it assigns help IDs, applies the current user's button permissions,
    ''' centres the form on the main window and starts in the new-record state.
    ''' </summary>
    Private Sub Form_Load()
        On Error GoTo Form_ErrorHandler

        '*****************************************************************
        '       Associa valores de HelpContextID aos objetos do form
        '*****************************************************************

        subPoeHelpContexIdObjetos(Me)

        '*****************************************************************
        '       Verifica permissões de acesso do usuário corrente
        '*****************************************************************

        supAtribuiPermissaoBotoes(Me)

        '*****************************************************************
        '       Centraliza form na tela
        '*****************************************************************

        Me.Top = My.Forms.mdiPrincipal.ScaleHeight / 2 - (Me.Height / 2)
        ' Centres within the parent's client area; for example, a ScaleHeight of 6000 and a form
        ' Height of 3000 give Top = 3000 - 1500 = 1500.
        Me.Left = My.Forms.mdiPrincipal.ScaleWidth / 2 - (Me.Width / 2)

        '*****************************************************************
        '       Limpa form e traz para frente
        '*****************************************************************
        Limpa_Form()

        '*****************************************************************
        '       Atribui ponteiro do mouse para seta
        '*****************************************************************

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

Form_ErrorHandler:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(ERR)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Brings the form back to its new-record state, which is the state that mskcdArquivo_Leave and
    ''' sbbButtonBar_Grava assume at their start.
    ''' </summary>
    Private Sub Limpa_Form()
        On Error GoTo Form_ErrorHandler

        '****************************************************************************************
        '       Limpa e abilita entrada nos campos de entrada
        '****************************************************************************************

        mskcdArquivo.Text = ""
        mskdsArquivo.Text = ""
        mskExtensao.Text = ""

        '****************************************************************************************
        '       Desabilita utilização de botões(Grava e Exclui)
        '****************************************************************************************

        sbbButtonBar.ButtonEnabled("Grava") = False
        sbbButtonBar.ButtonEnabled("Exclui") = False
        mskcdArquivo.Enabled = True
        ' The code field is filled only after being cleared and enabled, so the user starts from
        ' the proposed next code and can still overwrite it.
        mskcdArquivo.Text = funProxCodArquivo()
        ' Resetting this flag makes the next Grava insert unless a lookup marks the record as
        ' existing again.
        locAlterou = False

        Exit Sub

        '****************************************************************************************
        '       Caso ocorra algum erro
        '****************************************************************************************

Form_ErrorHandler:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(ERR)
            '*****************************************************************************
            '       Próxima linha de comando
            '*****************************************************************************
            Case 1
                Resume
                '*****************************************************************************
                '       Sair do Programa
                '*****************************************************************************
            Case 2
                supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Has no body, so unloading the form runs no extra work here.
    ''' </summary>
    Private Sub Form_Unload(ByRef Cancel As Short)

    End Sub

    ''' <summary>
    ''' Opens the TipoArquivo lookup and copies the chosen item into the code field.
    ''' </summary>
    Private Sub mskcdArquivo_ClickButton() Handles mskcdArquivo.ButtonClick
        On Error GoTo Form_ErrorHandler

        '******************************************************************************
        '       Chama tela de consultas
        '******************************************************************************
        funConsultaTabela("TipoArquivo")
        supVoltaCampo(mskcdArquivo)
        '*******************************************************************************
        'Coloca o valor selecionado na tela de consultas no campo procurado
        '*******************************************************************************
        If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
            ' glbItemSelect is the value left by funConsultaTabela for the chosen item.
            mskcdArquivo.Text = CStr(glbItemSelect)
            ' Tabbing out of the code field raises its Leave event, so mskcdArquivo_Leave loads
            ' the chosen record.
            SendKeys("{TAB}", False)
        Else
            ' An empty selection means nothing was picked, so the form is cleared instead.
            supLimpaForm(Me)
        End If
        Exit Sub

Form_ErrorHandler:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(ERR)
            '*****************************************************************************
            '       Próxima linha de comando
            '*****************************************************************************
            Case 1
                Resume
                '*****************************************************************************
                '       Sair do Programa
                '*****************************************************************************
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Resolves the typed code: it loads an existing row or leaves the form ready to include one.
    ''' In both cases the code is then frozen and Grava is enabled.
    ''' </summary>
    Private Sub mskcdArquivo_Leave() Handles mskcdArquivo.Leave

        On Error GoTo Form_ErrorHandler

        ' VERIFICAR CONSISTENCIA _____________________________________\
        If Not supValidaCampo(mskcdArquivo) Then
            Exit Sub
        End If

        ' VERIFICAR PREENCHIMENTO ____________________________________\
        If Not supCampoPreenchido(mskcdArquivo) Then
            Exit Sub
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' VERIFICAR EXISTENCIA NO CADASTRO ___________________________\
        glbSQL = "Select * from TipoArquivo where cdArquivo = " & Val(mskcdArquivo.Text)
        ' On failure the method leaves before the pointer reset and the Close below, so the code
        ' field stays editable.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpTipoArquivo) Then
            Exit Sub
        End If

        ' A found row switches the form to editing mode; a missing row leaves the fields as typed,
        ' which makes the next Grava an insert.
        If Not snpTipoArquivo.EOF Then
            ' ARQUIVO JA EXISTE NO CADASTRO ___________________________\
            mskdsArquivo.Text = snpTipoArquivo("dsArquivo").Value
            mskExtensao.Text = snpTipoArquivo("dsExtensao").Value
            ' Read by sbbButtonBar_Grava to choose UPDATE over INSERT.
            locAlterou = True
            sbbButtonBar.ButtonEnabled("Exclui") = True
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        snpTipoArquivo.Close()

        ' Freezing the code keeps the key used in the UPDATE and DELETE equal to the one looked up
        ' here.
        mskcdArquivo.Enabled = False
        ' Saving becomes possible only after a code has been resolved here, because Limpa_Form
        ' always disables Grava.
        sbbButtonBar.ButtonEnabled("Grava") = True
        Exit Sub

Form_ErrorHandler:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(ERR)
            '*****************************************************************************
            '       Próxima linha de comando
            '*****************************************************************************
            Case 1
                Resume
                '*****************************************************************************
                '       Sair do Programa
                '*****************************************************************************
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Checks the description and, when it is filled, capitalises its first letter.
    ''' </summary>
    Private Sub mskdsarquivo_Leave() Handles mskdsArquivo.Leave

        On Error GoTo Form_ErrorHandler

        ' VERIFICAR CONSISTENCIA _____________________________________\
        If Not supValidaCampo(mskdsArquivo) Then
            Exit Sub
        End If

        ' VERIFICAR PREENCHIMENTO ____________________________________\
        If Not supCampoPreenchido(mskdsArquivo) Then
            Exit Sub
        End If
        ' Trims the text and upper-cases only its first character, so "  relatorio anual" becomes
        ' "Relatorio anual" and the rest of the text keeps its case.
        mskdsArquivo.Text = UCase(Strings.Left(Trim(mskdsArquivo.Text), 1)) & Mid(Trim(mskdsArquivo.Text), 2)
        Exit Sub

Form_ErrorHandler:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(ERR)
            '*****************************************************************************
            '       Próxima linha de comando
            '*****************************************************************************
            Case 1
                Resume
                '*****************************************************************************
                '       Sair do Programa
                '*****************************************************************************
            Case 2
                supLimpaForm(Me)
        End Select
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
