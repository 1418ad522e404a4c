' Runs the main MDI window's menu and toolbar actions, its closing sequence, and the check made
' when a user is deleted. Most menu handlers follow one path: supVerificaAutorizacao gates access,
' supLePermissoesFuncao loads the function's permissions, supLog records the use, and the target
' form opens modeless; most of them also store the menu's HelpContextID in the shared
' glbContextIDFuncao first. Most cmd handlers forward to a menu handler, so a button and its menu
' item share one path. Closing goes through MDIForm_QueryUnload, which can cancel, and then
' mdiFORM_Unload, which closes the SQL Server workspace and releases global objects. ExcluiUsuario
' events come from the clsSeguranca instance that mnuGruposUsuarios_Click keeps in
' glfInstanciaSeguranca while group and user administration runs.
Option Explicit On

Imports PrilaLio
Imports LannoLia

Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports VBLibrary.VBRUN
Imports VisualBasic6_Support

Partial Friend Class mdiPrincipal
    Inherits PrilaLio.SUMdiForm


    ''' <summary>
    ''' Has no logic of its own; mnuManCustasProcesso_Click does the work, and any error that
    ''' escapes it is handled by this routine's TrataErro.
    ''' </summary>
    Private Sub cmdCusProcesso_Click()

        On Error GoTo TrataErro

        Call mnuManCustasProcesso_Click()

        Exit Sub

' The TrataErro blocks in this class share one shape. The cursor is reset first so a wait pointer
' set by the failing code does not stay. supVerificaErro(Err) then picks the outcome, and Resume
' re-runs the statement that failed, so that branch repeats it for as long as supVerificaErro
' keeps choosing it. A result outside 1 to 3 matches no Case, and the Sub simply ends.
TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Retoma execu??o
                Resume
            Case 2 'Sai da subrotina
                ' supLimpaForm gets Me, the main MDI window, not a child form.
                Call supLimpaForm(Me)
                Exit Sub
            Case 3 'Sai do Componente
                Exit Sub
        End Select
    End Sub

    Private Sub cmdSaida_Click()

        On Error GoTo TrataErro

        ' Same action as mnuArqSaida_Click: the main form itself is unloaded, not only a child
        ' window.
        Unload6(Me)

        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Retoma execu??o
                Resume
            Case 2 'Sai da subrotina
                Call supLimpaForm(Me)
                Exit Sub
            Case 3 'Sai do Componente
                Exit Sub
        End Select
    End Sub

    Private Sub cmdSobre_Click()

        On Error GoTo TrataErro

        ' Forwards to the About menu handler, so both entry points show the same thing.
        Call mnuSobre_Click()

        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Retoma execu??o
                Resume
            Case 2 'Sai da subrotina
                Call supLimpaForm(Me)
                Exit Sub
            Case 3 'Sai do Componente
                Exit Sub
        End Select

    End Sub

    Private Sub cmdTrocaUsuario_Click()

        On Error GoTo TrataErro

        ' Delegates to mnuTrocaUsuario_Click; the button and the menu item share one path.
        Call mnuTrocaUsuario_Click()

        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Retoma execu??o
                Resume
            Case 2 'Sai da subrotina
                Call supLimpaForm(Me)
                Exit Sub
            Case 3 'Sai do Componente
                Exit Sub
        End Select

    End Sub

    Private Sub cmdVisualizacao_Click()

        On Error GoTo TrataErro

        ' The screen view and the XLS view are separate menu handlers; this button maps to the
        ' screen one.
        Call mnuVisualizacaoRelatorio_Click()

        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Retoma execu??o
                Resume
            Case 2 'Sai da subrotina
                Call supLimpaForm(Me)
                Exit Sub
            Case 3 'Sai do Componente
                Exit Sub
        End Select

    End Sub

    Private Sub cmdVisualizacaoExcel_Click()

        On Error GoTo TrataErro

        ' This button maps to the XLS variant of the report view.
        Call mnuVisualizacaoRelatorioXLS_Click()

        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Retoma execu??o
                Resume
            Case 2 'Sai da subrotina
                Call supLimpaForm(Me)
                Exit Sub
            Case 3 'Sai do Componente
                Exit Sub
        End Select

    End Sub
    ''' <summary>
    ''' Decides whether the security component may delete a user. The component waits on parCancela:
    ''' False lets the deletion go on, and True blocks it.
    ''' </summary>
    Private Sub glfInstanciaSeguranca_ExcluiUsuario(ByVal parUsuario As Short, ByRef parCancela As Boolean) Handles glfInstanciaSeguranca.ExcluiUsuario

        Try
            Dim tlbTabela As DAORecordset

            ' Cancel is assumed from the start, so every early exit blocks the deletion. That
            ' covers a recordset that cannot be opened, a link that is found, or an exception.
            ' Only the last statement in the Try lifts it.
            parCancela = True

            'Verifica se o usuário está associado a uma Pessoa
            glbSQL = "SELECT * FROM PessoaUsuario "
            ' parUsuario is a Short, so CStr gives only digits, with a minus sign for negatives.
            ' For user 12 the text is "SELECT * FROM PessoaUsuario  WHERE cdUsuario = 12", and the
            ' two joined spaces do no harm. glbSQL is a shared global that is overwritten here.
            glbSQL = glbSQL & " WHERE cdUsuario = " & CStr(parUsuario)

            ' If the snapshot cannot be opened, the routine returns with parCancela still True, so
            ' the user is kept, and this routine shows no message of its own.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, tlbTabela) Then Screen6.MousePointer = MousePointerConstants.vbDefault : Exit Sub

            ' Not EOF means at least one PessoaUsuario row still refers to this user, so the
            ' deletion is refused.
            If Not tlbTabela.EOF Then
                supSMsgBox("Não é possível excluir o usuário. Existem vínculo deste usuário com uma pessoa!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                Screen6.MousePointer = MousePointerConstants.vbDefault
                tlbTabela.Close()
                Exit Sub
            End If

            ' Closed before tlbTabela is reused for the second query, so the first recordset is
            ' not left open.
            tlbTabela.Close()

            'Verifica se o usuário está associado a algum Processo
            glbSQL = "SELECT * FROM PROCESSOSFAVORITOS "
            ' Same test against favourite processes. A user referenced in either table cannot be
            ' removed, and the person check runs first.
            glbSQL = glbSQL & " WHERE cdUsuario = " & CStr(parUsuario)

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, tlbTabela) Then Screen6.MousePointer = MousePointerConstants.vbDefault : Exit Sub

            If Not tlbTabela.EOF Then
                supSMsgBox("Não é possível excluir o usuário. Existem vínculo deste usuário com um processo favorito!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                Screen6.MousePointer = MousePointerConstants.vbDefault
                tlbTabela.Close()
                Exit Sub
            End If

            tlbTabela.Close()

            ' Reached only when both queries returned no rows for this user.
            parCancela = False
        Catch ex As Exception
            ' In VB.NET a Catch also fills Err from the exception, so supRetornaErroTraduzido can
            ' build the text from it. parCancela stays True, so an unexpected failure keeps the
            ' user.
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
        End Try

    End Sub
    ''' <summary>
    ''' Starts an external program or brings its running window forward, keyed only on the window
    ''' title. If parCaption does not match the running program's title, FindWindow finds nothing
    ''' and a new copy is launched. parCaption is ByRef but is not changed here.
    ''' </summary>
    Private Sub subChamaConsultaAR(ByVal parCaminho As String, ByRef parCaption As String, ByVal parParametros As String)

        On Error GoTo TrataTexto

        Dim tlbHwnd As Integer

        ' With no class name, FindWindow searches top-level windows by title alone and returns 0
        ' when none has that caption.
        tlbHwnd = FindWindow(vbNullString, parCaption)

        If tlbHwnd = 0 Then
            ' The command line is the path, one space, then the parameters; for example, prog.exe
            ' with "-x 5" gives "prog.exe -x 5". DoEvents6 lets pending messages run before
            ' control returns to the caller.
            Call Shell(parCaminho & " " & parParametros, vbNormalFocus)
            Call DoEvents6()
        Else
            ' Activates the existing window by caption so the keys that follow go to it. In
            ' SendKeys notation % is Alt, and %{ } is Alt+Space, which opens the window's system
            ' menu. The r then picks the item with that accelerator, and the following % keys are
            ' further Alt presses. True makes each call wait until its keys are processed.
            Call AppActivate6(parCaption, False)
            Call SendKeys("%{ }r%", True)
            Call SendKeys("%", True)
        End If

        Exit Sub

TrataTexto:
        ' The user sees the M0024 text followed by the translated error from
        ' supRetornaErroTraduzido.
        supSMsgBox("M0024 - A chamada ao módulo não pôde ser feita!" & vbCr & vbCr & supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
        On Error GoTo 0
        Resume

    End Sub
    '+---------------------------------------------------------------------------------------+
    '| Rotina     : MDIForm_QueryUnload                                                      |
    '|                                                                                       |
    '| Tipo       : Evento clck                                                              |
    '|                                                                                       |
    '| Objetivo   : Desallocar memoria e fecha arquivos e formularios                        |
    '|                                                                                       |
    '| Historia   : 07/08/2002 - Geracao da Rotina                                           |
    '+---------------------------------------------------------------------------------------+
    Private Sub MDIForm_QueryUnload(ByRef Cancel As Short, ByRef UnloadMode As Short)

        On Error GoTo TrataErro

        Dim tlbControl As Object

        ' supMDIFormQueryUnload decides first; a nonzero result stops the close before any
        ' question is asked.
        Cancel = supMDIFormQueryUnload()
        If Cancel <> 0 Then Exit Sub

        tlbControl = Screen6.ActiveControl

        ' Before a password has been entered, the window closes without asking for confirmation.
        If glbInformouSenha = False Then
            Exit Sub
        End If

        If glbInformouSenha Then

            ' DefaultButton2 makes No the default, so pressing Enter keeps the program open.
            ' Cancel = -1 is VB's True, which halts the close.
            If MsgBox6("Confirma a saída do sistema?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "Mensagem") = MsgBoxResult.No Then
                Call DoEvents6()
                Cancel = -1 'True
            End If
        End If

        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Retoma execu??o
                Resume
            Case 2 'Sai da subrotina
                Call supLimpaForm(Me)
                Exit Sub
            Case 3 'Sai do Componente
                Exit Sub
        End Select

    End Sub

    Private Sub MDIForm_Resize()

        On Error GoTo TrataErro

        ' Runs subFechaForms on every Resize event of the main window.
        Call subFechaForms()

        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Retoma execu??o
                Resume
            Case 2 'Sai da subrotina
                Call supLimpaForm(Me)
                Exit Sub
            Case 3 'Sai do Componente
                Exit Sub
        End Select
    End Sub

    Private Sub mdiFORM_Unload(ByRef Cancel As Short)

        On Error GoTo TrataErro

        ' The workspace is closed only on the SQL Server platform; on other platforms glbWorkSpace
        ' is left as it is.
        If glbPlataforma = TipoPlataforma.tpSQLSERVER Then
            Call glbWorkSpace.Close()
        End If

        ' Releases the shared global objects; any code that runs after this and touches them finds
        ' Nothing.
        glbProtecaoTela = Nothing
        glbGenericas = Nothing
        glbHierarquiaMenus = Nothing

        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Retoma execu??o
                Resume
            Case 2 'Sai da subrotina
                Call supLimpaForm(Me)
                Exit Sub
            Case 3 'Sai do Componente
                Exit Sub
        End Select

    End Sub

    ''' <summary>hhctrl.ocx's command that opens a topic (dwData 0: the help file's default topic).</summary>
    Private Const HH_DISPLAY_TOPIC As Integer = 0

    ''' <summary>
    ''' hhctrl.ocx's HtmlHelp for the one call the menu makes: Windows Forms opens the help file with
    ''' the system's viewer. Returns 0, the handle HtmlHelp gives when it opens no window of its own.
    ''' </summary>
    Private Function HtmlHelp(ByVal hwndCaller As Integer, ByVal pszFile As String, ByVal uCommand As Integer, ByVal dwData As Integer) As Integer
        ' Only pszFile is read. The handle, command and data arguments are accepted and ignored,
        ' and the help viewer gets Me as its parent.
        System.Windows.Forms.Help.ShowHelp(Me, pszFile)
        Return 0
    End Function

    Private Sub mnuAjudaPCcetil_Click() Handles mnuAjudaPCcetil.Click

        On Error GoTo TrataErro

        ' glbErro always receives 0 here, because HtmlHelp as written returns 0; App6.HelpFile
        ' supplies the file.
        glbErro = HtmlHelp(Me.Handle.ToInt32(), App6.HelpFile, HH_DISPLAY_TOPIC, 0)

        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Retoma execu??o
                Resume
            Case 2 'Sai da subrotina
                Call supLimpaForm(Me)
                Exit Sub
            Case 3 'Sai do Componente
                Exit Sub
        End Select

    End Sub
    ''' <summary>
    ''' Shows the typical order. A refused authorization returns silently, with no log entry.
    ''' Permissions are then loaded, the use is logged, and the form opens modeless so the MDI
    ''' window stays usable. This handler reaches its form through modSUFORMS and leaves
    ''' glbContextIDFuncao as it was.
    ''' </summary>
    Private Sub mnuArqForCadastramento_Click() Handles mnuArqForCadastramento.Click

        On Error GoTo TrataErro

        If Not supVerificaAutorizacao(mnuArqForCadastramento, "") Then Exit Sub

        Call supLePermissoesFuncao(mnuArqForCadastramento)
        Call supLog(mnuArqForCadastramento, "")

        modSUFORMS.frmFormatacaoDocumento.Show(vbModeless, Nothing)

        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Retoma execução
                Resume
            Case 2 'Sai da subrotina
                Call supLimpaForm(Me)
                Exit Sub
            Case 3 'Sai do Componente
                Exit Sub
        End Select

    End Sub
    Private Sub mnuArqForImpressao_Click() Handles mnuArqForImpressao.Click

        On Error GoTo TrataErro

        If Not supVerificaAutorizacao(mnuArqForImpressao, "") Then Exit Sub

        ' Here permissions are loaded before glbContextIDFuncao is assigned, while the Par and Tab
        ' handlers assign it first. Keep each handler's order as it stands when editing.
        Call supLePermissoesFuncao(mnuArqForImpressao)

        'BUG 26803
        glbContextIDFuncao = mnuArqForImpressao.HelpContextID

        Call supLog(mnuArqForImpressao, "")

        frmImprDoctoFormatado.Show(vbModeless, Nothing)

        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Retoma execu??o
                Resume
            Case 2 'Sai da subrotina
                Call supLimpaForm(Me)
                Exit Sub
            Case 3 'Sai do Componente
                Exit Sub
        End Select

    End Sub

    Private Sub mnuArqParCustomizacao_Click() Handles mnuArqParCustomizacao.Click

        On Error GoTo TrataErro

        ' A refused check ends the routine before glbContextIDFuncao, permissions or the log are
        ' touched.
        If Not supVerificaAutorizacao(mnuArqParCustomizacao, "") Then Exit Sub

        'BUG 26803
        glbContextIDFuncao = mnuArqParCustomizacao.HelpContextID

        Call supLePermissoesFuncao(mnuArqParCustomizacao)

        Call supLog(mnuArqParCustomizacao, "")

        frmCustomizacao.Show(vbModeless, Nothing)

        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Retoma execu??o
                Resume
            Case 2 'Sai da subrotina
                Call supLimpaForm(Me)
                Exit Sub
            Case 3 'Sai do Componente
                Exit Sub
        End Select

    End Sub
    Private Sub mnuArqParCustomizacaoAgenda_Click() Handles mnuArqParCustomizacaoAgenda.Click

        On Error GoTo TrataErro

        If Not supVerificaAutorizacao(mnuArqParCustomizacaoAgenda, "") Then Exit Sub

        'BUG 26803
        glbContextIDFuncao = mnuArqParCustomizacaoAgenda.HelpContextID

        Call supLePermissoesFuncao(mnuArqParCustomizacaoAgenda)

        Call supLog(mnuArqParCustomizacaoAgenda, "")

        ' This form opens through its own subAbreForm rather than Show.
        frmCustomizacaoAgenda.subAbreForm()

        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Retoma execu??o
                Resume
            Case 2 'Sai da subrotina
                Call supLimpaForm(Me)
                Exit Sub
            Case 3 'Sai do Componente
                Exit Sub
        End Select

    End Sub

    Private Sub mnuArqParPessoaUsuario_Click() Handles mnuArqParPessoaUsuario.Click

        On Error GoTo TrataErro

        ' Same gate, context, permissions, log and show sequence, here leading to
        ' frmPessoaUsuario.
        If Not supVerificaAutorizacao(mnuArqParPessoaUsuario, "") Then Exit Sub

        'BUG 26803
        glbContextIDFuncao = mnuArqParPessoaUsuario.HelpContextID

        Call supLePermissoesFuncao(mnuArqParPessoaUsuario)

        Call supLog(mnuArqParPessoaUsuario, "")

        frmPessoaUsuario.Show(vbModeless, Nothing)

        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Retoma execu??o
                Resume
            Case 2 'Sai da subrotina
                Call supLimpaForm(Me)
                Exit Sub
            Case 3 'Sai do Componente
                Exit Sub
        End Select

    End Sub

    Private Sub mnuArqSaida_Click() Handles mnuArqSaida.Click

        On Error GoTo TrataErro

        ' Same action as cmdSaida_Click; closing the main form runs the QueryUnload confirmation
        ' first.
        Unload6(Me)

        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Retoma execu??o
                Resume
            Case 2 'Sai da subrotina
                Call supLimpaForm(Me)
                Exit Sub
            Case 3 'Sai do Componente
                Exit Sub
        End Select

    End Sub

    Private Sub mnuArqTabArea_Click() Handles mnuArqTabArea.Click

        On Error GoTo TrataErro

        ' glbContextIDFuncao holds a single shared value. Each table handler overwrites it with
        ' its own menu's HelpContextID before its form opens, so the function opened most recently
        ' sets it.
        If Not supVerificaAutorizacao(mnuArqTabArea, "") Then Exit Sub

        'BUG 26803
        glbContextIDFuncao = mnuArqTabArea.HelpContextID

        Call supLePermissoesFuncao(mnuArqTabArea)
        Call supLog(mnuArqTabArea, "")

        frmArea.Show(vbModeless, Nothing)

        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Retoma execu??o
                Resume
            Case 2 'Sai da subrotina
                Call supLimpaForm(Me)
                Exit Sub
            Case 3 'Sai do Componente
                Exit Sub
        End Select


    End Sub

    Private Sub mnuArqTabAssunto_Click() Handles mnuArqTabAssunto.Click

        On Error GoTo TrataErro

        ' Authorization is checked against the menu control itself, with an empty second argument
        ' in every handler of this class.
        If Not supVerificaAutorizacao(mnuArqTabAssunto, "") Then Exit Sub

        'BUG 26803
        glbContextIDFuncao = mnuArqTabAssunto.HelpContextID

        Call supLePermissoesFuncao(mnuArqTabAssunto)

        Call supLog(mnuArqTabAssunto, "")

        frmAssunto.Show(vbModeless, Nothing)

        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Retoma execu??o
                Resume
            Case 2 'Sai da subrotina
                Call supLimpaForm(Me)
                Exit Sub
            Case 3 'Sai do Componente
                Exit Sub
        End Select

    End Sub
    Private Sub mnuArqTabCustas_Click() Handles mnuArqTabCustas.Click

        On Error GoTo TrataErro

        If Not supVerificaAutorizacao(mnuArqTabCustas, "") Then Exit Sub

        'BUG 26803
        glbContextIDFuncao = mnuArqTabCustas.HelpContextID

        Call supLePermissoesFuncao(mnuArqTabCustas)

        Call supLog(mnuArqTabCustas, "")

        ' frmTipoCustas is shown modeless; control returns to the MDI window at once, and this
        ' handler has no further steps after Show.
        frmTipoCustas.Show(vbModeless, Nothing)

        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Retoma execu??o
                Resume
            Case 2 'Sai da subrotina
                Call supLimpaForm(Me)
                Exit Sub
            Case 3 'Sai do Componente
                Exit Sub
        End Select

    End Sub

    Private Sub mnuArqTabFases_Click() Handles mnuArqTabFases.Click

        On Error GoTo TrataErro

        If Not supVerificaAutorizacao(mnuArqTabFases, "") Then Exit Sub

        'BUG 26803
        glbContextIDFuncao = mnuArqTabFases.HelpContextID

        Call supLePermissoesFuncao(mnuArqTabFases)

        Call supLog(mnuArqTabFases, "")

        ' Same sequence as the other table handlers. supLog runs only after authorization and
        ' permission loading have succeeded.
        frmFase.Show(vbModeless, Nothing)

        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Retoma execu??o
                Resume
            Case 2 'Sai da subrotina
                Call supLimpaForm(Me)
                Exit Sub
            Case 3 'Sai do Componente
                Exit Sub
        End Select

    End Sub
    Private Sub mnuArqTabLocBairro_Click() Handles mnuArqTabLocBairro.Click

        On Error GoTo TrataErro

        If Not supVerificaAutorizacao(mnuArqTabLocBairro, "") Then Exit Sub

        'BUG 26803
        glbContextIDFuncao = mnuArqTabLocBairro.HelpContextID

        Call supLePermissoesFuncao(mnuArqTabLocBairro)

        Call supLog(mnuArqTabLocBairro, "")

        ' An error raised by Show is caught by this routine's TrataErro, after the log entry has
        ' already been written.
        frmBairro.Show(vbModeless, Nothing)

        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Retoma execu??o
                Resume
            Case 2 'Sai da subrotina
                Call supLimpaForm(Me)
                Exit Sub
            Case 3 'Sai do Componente
                Exit Sub
        End Select

    End Sub

    Private Sub mnuArqTabLocLogradouro_Click() Handles mnuArqTabLocLogradouro.Click

        On Error GoTo TrataErro

        If Not supVerificaAutorizacao(mnuArqTabLocLogradouro, "") Then Exit Sub

        'BUG 26803
        glbContextIDFuncao = mnuArqTabLocLogradouro.HelpContextID

        Call supLePermissoesFuncao(mnuArqTabLocLogradouro)

        Call supLog(mnuArqTabLocLogradouro, "")

        frmLogradouro.Show(vbModeless, Nothing)

        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Retoma execu??o
                Resume
            Case 2 'Sai da subrotina
                Call supLimpaForm(Me)
                Exit Sub
            Case 3 'Sai do Componente
                Exit Sub
        End Select


    End Sub

    Private Sub mnuArqTabLocMunicipio_Click() Handles mnuArqTabLocMunicipio.Click

        On Error GoTo TrataErro

        If Not supVerificaAutorizacao(mnuArqTabLocMunicipio, "") Then Exit Sub

        'BUG 26803
        glbContextIDFuncao = mnuArqTabLocMunicipio.HelpContextID

        Call supLePermissoesFuncao(mnuArqTabLocMunicipio)

        Call supLog(mnuArqTabLocMunicipio, "")

        ' Municipalities follow the same order; supLog records the menu control that was chosen.
        frmMunicipio.Show(vbModeless, Nothing)

        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Retoma execu??o
                Resume
            Case 2 'Sai da subrotina
                Call supLimpaForm(Me)
                Exit Sub
            Case 3 'Sai do Componente
                Exit Sub
        End Select


    End Sub

    Private Sub mnuArqTabLocTPLograd_Click() Handles mnuArqTabLocTPLograd.Click

        On Error GoTo TrataErro

        If Not supVerificaAutorizacao(mnuArqTabLocTPLograd, "") Then Exit Sub

        'BUG 26803
        glbContextIDFuncao = mnuArqTabLocTPLograd.HelpContextID

        Call supLePermissoesFuncao(mnuArqTabLocTPLograd)

        Call supLog(mnuArqTabLocTPLograd, "")

        ' Street types use frmTpLogradouro, which is separate from the street form opened by
        ' mnuArqTabLocLogradouro_Click.
        frmTpLogradouro.Show(vbModeless, Nothing)

        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Retoma execu??o
                Resume
            Case 2 'Sai da subrotina
                Call supLimpaForm(Me)
                Exit Sub
            Case 3 'Sai do Componente
                Exit Sub
        End Select


    End Sub


    Private Sub mnuArqTabLocUF_Click() Handles mnuArqTabLocUF.Click

        On Error GoTo TrataErro

        If Not supVerificaAutorizacao(mnuArqTabLocUF, "") Then Exit Sub

        'BUG 26803
        glbContextIDFuncao = mnuArqTabLocUF.HelpContextID

        Call supLePermissoesFuncao(mnuArqTabLocUF)

        Call supLog(mnuArqTabLocUF, "")

        ' States open modeless like the other location tables.
        frmUnidadeFederacao.Show(vbModeless, Nothing)

        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Retoma execu??o
                Resume
            Case 2 'Sai da subrotina
                Call supLimpaForm(Me)
                Exit Sub
            Case 3 'Sai do Componente
                Exit Sub
        End Select


    End Sub

    Private Sub mnuArqTabOrgao_Click() Handles mnuArqTabOrgao.Click

        On Error GoTo TrataErro

        If Not supVerificaAutorizacao(mnuArqTabOrgao, "") Then Exit Sub

        'BUG 26803
        glbContextIDFuncao = mnuArqTabOrgao.HelpContextID

        Call supLePermissoesFuncao(mnuArqTabOrgao)

        Call supLog(mnuArqTabOrgao, "")

        ' Same pattern for bodies; glbContextIDFuncao was set before permissions were loaded.
        frmOrgao.Show(vbModeless, Nothing)

        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Retoma execu??o
                Resume
            Case 2 'Sai da subrotina
                Call supLimpaForm(Me)
                Exit Sub
            Case 3 'Sai do Componente
                Exit Sub
        End Select


    End Sub

    Private Sub mnuArqTabTipo_Click() Handles mnuArqTabTipo.Click

        On Error GoTo TrataErro

        If Not supVerificaAutorizacao(mnuArqTabTipo, "") Then Exit Sub

        'BUG 26803
        glbContextIDFuncao = mnuArqTabTipo.HelpContextID

        Call supLePermissoesFuncao(mnuArqTabTipo)

        Call supLog(mnuArqTabTipo, "")

        ' Action types use frmTipoAcao; the menu name alone does not show which form opens, so
        ' check here when changing a menu.
        frmTipoAcao.Show(vbModeless, Nothing)

        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Retoma execu??o
                Resume
            Case 2 'Sai da subrotina
                Call supLimpaForm(Me)
                Exit Sub
            Case 3 'Sai do Componente
                Exit Sub
        End Select


    End Sub

    Private Sub mnuArqTabVara_Click() Handles mnuArqTabVara.Click

        On Error GoTo TrataErro

        If Not supVerificaAutorizacao(mnuArqTabVara, "") Then Exit Sub

        'BUG 26803
        glbContextIDFuncao = mnuArqTabVara.HelpContextID

        Call supLePermissoesFuncao(mnuArqTabVara)

        Call supLog(mnuArqTabVara, "")

        ' Last of the table handlers; same gate, context, permissions, log and show order.
        frmVara.Show(vbModeless, Nothing)

        Exit Sub

TrataErro:
        Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Retoma execu??o
                Resume
            Case 2 'Sai da subrotina
                Call supLimpaForm(Me)
                Exit Sub
            Case 3 'Sai do Componente
                Exit Sub
        End Select


    End Sub

    ''' <summary>
    ''' Loads no permissions and sets no glbContextIDFuncao; clsSeguranca does the administration
    ''' work itself.
    ''' </summary>
    Private Sub mnuGruposUsuarios_Click() Handles mnuGruposUsuarios.Click

        Try

            If Not supVerificaAutorizacao(mnuGruposUsuarios, "") Then Exit Sub

            Call supLog(mnuGruposUsuarios, "")

            ' glfInstanciaSeguranca carries the Handles clause of
            ' glfInstanciaSeguranca_ExcluiUsuario, so assigning a new instance connects that
            ' handler, and deletions made during AdministraGruposeUsuarios run the link checks
            ' above.
            glfInstanciaSeguranca = New clsSeguranca

            glfInstanciaSeguranca.AdministraGruposeUsuarios()

            ' Clearing the field disconnects the event handler. If AdministraGruposeUsuarios
            ' throws, this line is skipped and the instance stays assigned.
            glfInstanciaSeguranca = Nothing

        Catch ex As Exception
            ' Err is filled from the caught exception, so the translated text describes it.
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
        End Try

    End Sub
End Class
