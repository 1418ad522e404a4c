' Shared session helpers for the application: they load per-menu write and delete permissions into
' globals, record access and update events in the database log and the Windows event log, parse
' the login from the command line, build paths and create directories, and handle mouse and form
' chores. Many members simply forward to the TALMERIA object or to glbGenericas. Most of the work
' runs through globals. supParametrosValidos fills glbCdUsuario and glbInUtilizacaoLog, which
' supLePermissoesFuncao, supLog and supLogAtualizacao then read. supLePermissoesFuncao stores the
' permission flags that pair with the constants that supPermiteGravacao and supPermiteExclusao
' pass on.
Option Compare Binary
Option Explicit On

Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6VariantMethods
Imports Microsoft.Win32

Partial Public Module modTALMERIA

#Region " Declarações "

#End Region

#Region " estrutura "

#End Region

#Region " Sub, Function, Property "
    ''' <summary>
    ''' Reads the current user's permissions for the menu option identified by parMenu.Tag. Any
    ''' query failure goes straight to TrataErro, so glfMenu and glbChOpcao are only updated when
    ''' the lookup succeeds.
    ''' </summary>
    Public Sub supLePermissoesFuncao(parMenu As Object)

        'ROTINA: supLePermissoesFuncao
        'OBJETIVO: ATRIBUI ÀS VARIÁVEIS GLOBAIS glbPermissaoGravacao E glbPermissaoExclusao
        '          AS PERMISSÕES RELACIONADAS À OPÇÃO DE MENU PASSADA NO PARÂMETRO

        On Error GoTo TrataErro

        Dim rs As DAORecordset
        If Not xxxConsulta_PermissaoGravacaoExclusao(glbCdUsuario, parMenu.Tag, rs) Then GoTo TrataErro

        ' A value of "S" in a column means the operation is denied. When the user has no row for
        ' this option, both writing and deleting are allowed by default.
        If Not rs.EOF Then
            glbPermissaoGravacao = If(rs("inGravacaoNegada").Value = "S", GRAVACAO_NEGADA, GRAVACAO_PERMITIDA)
            glbPermissaoExclusao = If(rs("inExclusaoNegada").Value = "S", EXCLUSAO_NEGADA, EXCLUSAO_PERMITIDA)

        Else
            glbPermissaoGravacao = GRAVACAO_PERMITIDA
            glbPermissaoExclusao = EXCLUSAO_PERMITIDA
        End If
        rs.Close()

        ' The menu object and its Tag are kept globally as the option currently in use, and this
        ' happens only after the permission flags are set.
        glfMenu = parMenu
        glbChOpcao = parMenu.Tag
        Exit Sub

TrataErro:
        Call supSMsgBox("Não foi possível atribuir as permissões ao usuário." & vbCr & vbCr & _
                        supRetornaErroTraduzido(Err, True), 16)
        ' GoTo -1 clears the active error so that the following Resume Next takes effect while the
        ' recordset is closed during cleanup.
        On Error GoTo -1
        On Error Resume Next
        If rs IsNot Nothing Then rs.Close()
    End Sub

    ' PROCEDIMENTO PARA LIMPAR OS DADOS DO FORMULÁRIO
    '----------------------------------------------------------------------------------------'
    Public Sub supLimpaForm(Optional ByVal parForm As Object = Nothing)

        ' Pure delegation to the TALMERIA object. Nothing is passed as parForm when the caller
        ' gives no form.
        TALMERIA.supLimpaForm(parForm)
    End Sub

    Public Sub supLimpaObjetosForm(parForm As Object)

        TALMERIA.supLimpaObjetosForm(parForm)
    End Sub

    ''' <summary>
    ''' Writes one access-log entry. parOpcao is either a menu object, whose Tag and Caption are
    ''' used, or a string. Three fixed strings map to logoff, failed login and login. Any other
    ''' string is treated as an option key with an access event.
    ''' </summary>
    Public Sub supLog(parOpcao As Object, Optional parDescricao As String = "")

        Dim strChOpcao As String = ""
        Dim intTpEvento As Short
        Dim strdsOpcao As String = ""

        Try
            ' Outside the desktop environment, the description is prefixed with "[WEB] " so that
            ' web sessions can be told apart in the log.
            If Not supAmbienteDesktop() Then parDescricao = "[WEB] " + parDescricao

            If IsObject6(parOpcao) Then
                intTpEvento = enumEventoLog.Acesso
                strChOpcao = parOpcao.Tag
                ' The caption is cut to 40 characters, e.g. a 55-character caption keeps only its
                ' first 40.
                strdsOpcao = Left(CStr(parOpcao.Caption), 40)
            Else

                If parOpcao = "SAIDA DO SISTEMA" Then
                    intTpEvento = enumEventoLog.Logoff
                    strChOpcao = ""
                    strdsOpcao = "Saída do sistema"

                ElseIf parOpcao = "ENTRADA MAL SUCEDIDA" Then
                    intTpEvento = enumEventoLog.EntradaMalSucedida
                    strChOpcao = ""
                    strdsOpcao = "Entrada no sistema mal sucedida"

                ElseIf parOpcao = "ENTRADA NO SISTEMA" Then
                    intTpEvento = enumEventoLog.LoginExec
                    strChOpcao = ""
                    strdsOpcao = "Entrada no sistema"

                Else
                    intTpEvento = enumEventoLog.Acesso
                    strChOpcao = parOpcao
                    strdsOpcao = ""
                End If
            End If

            ' The option key is limited to 20 characters. In development mode the developer is
            ' warned before the key is truncated, and in other modes it is cut silently.
            If Len6(strChOpcao) > 20 Then
                If supModoDesenvolvimento() Then
                    Call supSMsgBox("A Tag '" & strChOpcao & "' ultrapassa 20 caracteres.", 16)
                End If

                strChOpcao = Left(strChOpcao, 20)
            End If

            ' Old logs are deleted only when a new session starts, inside a transaction. If that
            ' deletion fails, it is rolled back and the login event itself is not written.
            If intTpEvento = enumEventoLog.LoginExec Then

                'se começar uma nova sessão de uso do sistema, apaga os logs antigos
                Call supBeginTrans()
                If Not zzzLogApagaAntigo() Then
                    Call supRollback()
                    Call supSMsgBox("Não foi possível efetuar a exclusão dos logs antigos." & _
                                    "A gravação do histórico de acesso não foi bem sucedida.", 16)
                    Exit Sub
                End If
                Call supCommitTrans()
            End If

            If Not zzzLog(intTpEvento, strChOpcao, strdsOpcao, parDescricao) Then
                Call supSMsgBox("A gravação do histórico de acesso não foi bem sucedida.", 16)
                Exit Sub
            End If

            ' Access events also go to the remote log, with the same key and caption. Logoff and
            ' login events do not.
            If intTpEvento = enumEventoLog.Acesso Then
                Call zzzLogRemotoAcessoFuncao(strChOpcao, strdsOpcao)
            End If

        Catch Excecao As Exception

            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

    ''' <summary>
    ''' Records an update in the log and returns False on any failure. parOpcao is a menu object or
    ''' a string of the form "key§description", e.g. "CAD01§Clientes" gives key "CAD01" and
    ''' description "Clientes". A string without "§" is used entirely as the key.
    ''' </summary>
    Public Function supLogAtualizacao(parOpcao As Object, pardsAtualizacao As String) As Boolean

        Dim strnmUsuarioAutorizador As String = ""
        Dim strChOpcao As String = ""
        Dim strdsOpcao As String = ""
        Dim intTpEvento As Short

        Try
            If IsObject6(parOpcao) Then
                strChOpcao = parOpcao.Tag
                strdsOpcao = parOpcao.Caption
            Else
                If InStr(parOpcao, "§") > 0 Then
                    strChOpcao = Left(parOpcao, InStr(parOpcao, "§") - 1)
                    strdsOpcao = Mid(parOpcao, InStr(parOpcao, "§") + 1)
                Else
                    strChOpcao = parOpcao
                    strdsOpcao = ""
                End If
            End If

            ' A leading marker selects the event type and is stripped from the key.
            ' "<NAO_REMOVIVEL>" has 15 characters, so Mid from 16 keeps the rest:
            ' "<NAO_REMOVIVEL>CAD01" becomes "CAD01". "<SISTEMA>" has 9 characters, so Mid from 10
            ' is used. Unmarked keys become ordinary Delete events.
            If InStr(strChOpcao, "<NAO_REMOVIVEL>") > 0 Then

                strChOpcao = Mid(strChOpcao, 16)
                intTpEvento = enumEventoLog.DeleteNaoRemovivel

            ElseIf InStr(strChOpcao, "<SISTEMA>") > 0 Then

                strChOpcao = Mid(strChOpcao, 10)
                intTpEvento = enumEventoLog.AcaoInterna

            Else
                strChOpcao = strChOpcao
                intTpEvento = enumEventoLog.Delete
            End If

            ' The entry is written when logging is enabled, or when the event type's enum value is
            ' greater than Delete's. That lets those types be recorded even with logging off.
            If glbInUtilizacaoLog Or intTpEvento > enumEventoLog.Delete Then

                ' A non-zero authorizer code is treated as True and triggers a lookup of that
                ' user's full name. A zero code leaves the name empty.
                If glbCdUsuarioAutorizador Then
                    strnmUsuarioAutorizador = xxxRetorna_Usuario_nmCompletoUsuario(glbCdUsuarioAutorizador)
                End If

                ' Faz a gravação de Log
                Dim rsUsuario As New clsContainer
                ' The user's own record container is reused as the log row: its fields are
                ' overwritten below and then inserted through xxxInsere_Log.
                If Not xxxConsulta_Usuario(glbCdUsuario, rsUsuario) Then Return False

                If rsUsuario.EOF Then
                    Call supSMsgBox("A gravação do histórico de atualização não foi bem sucedida." & _
                                    " Usuário " & CStr(glbCdUsuario) & " não encontrado.", 48)
                    Return False
                End If

                ' With logging disabled, the user code is stored negated (e.g. 7 becomes -7),
                ' which marks entries that were written only because of their event type.
                If Not glbInUtilizacaoLog Then
                    rsUsuario.Fields("cdUsuario").AsInteger = rsUsuario.Fields("cdUsuario").AsInteger * -1
                End If

                rsUsuario.Fields("chOpcao").AsString = strChOpcao
                rsUsuario.Fields("nmUsuarioAutorizador").AsString = strnmUsuarioAutorizador
                rsUsuario.Fields("dsAtualizacao").AsString = pardsAtualizacao
                rsUsuario.Fields("dsOpcao").AsString = strdsOpcao
                rsUsuario.Fields("tpEvento").AsInteger = intTpEvento
                ' The computer name is limited to 100 characters before it is stored.
                rsUsuario.Fields("nmComputador").AsString = Left(supRetornaNomeUsuarioComputador(), 100)
                rsUsuario.Fields("dsEnderecoIP").AsString = zzzRetornaIPCache(False)

                If Not xxxInsere_Log(rsUsuario) Then Return False

            End If

            Return True

        Catch Excecao As Exception
            Call supSMsgBox("A gravação do histórico de atualização não foi bem sucedida. " & _
                            supRetornaErroTraduzido(Err.Number, False), 48)
            Return False
        End Try

    End Function

    Public Function supLogRemoto(parOpcao As Object, parDados As clsContainer) As Boolean
        ' Remote logging is delegated entirely to glbGenericas. Its result is returned unchanged.
        Return glbGenericas.LogRemoto(parOpcao, parDados)
    End Function

    Public Function supLogWindows(parMensagem As String, parTipo As EventLogEntryType) As Boolean

        Const ORIGEM_LOG = "SISTEMAS"
        Const NOME_LOG_APLICACOES = "SISTEMAS Aplicações"

        ' The event source must exist before WriteEntry can use it. It is created on first use
        ' under a custom log name, and creating it needs rights that the current user may lack.
        If Not System.Diagnostics.EventLog.SourceExists(ORIGEM_LOG) Then

            Try
                ' If the process lacks the rights to create the source, a SecurityException is
                ' raised. The user is told, and False is returned without writing the entry.
                System.Diagnostics.EventLog.CreateEventSource(ORIGEM_LOG, NOME_LOG_APLICACOES)
            Catch ex As System.Security.SecurityException
                Call supSMsgBox("Usuário não tem permissão para criar fonte de dados relacionado ao log.",
                                MsgBoxStyle.Information)
                Return False
            End Try
        End If

        System.Diagnostics.EventLog.WriteEntry(ORIGEM_LOG, parMensagem, parTipo)
        Return True

    End Function

    Public Function supMapPath(parCaminho As String) As String
        Return TALMERIA.supMapPath(parCaminho)
    End Function

    ''' <summary>
    ''' Returns True when at least one open form is neither the MDI form nor an MDI child, or when
    ''' the report-cancel form is open. Returns False only when neither condition holds or an error
    ''' occurs.
    ''' </summary>
    Public Function supMDIFormQueryUnload() As Boolean

        Try

            supMDIFormQueryUnload = True

            Dim intCount As Integer
            For intCount = 0 To glbObjetoForms.Count - 1
                If Not TypeOf glbObjetoForms(intCount) Is VB6MdiForm Then
                    ' Exit Function here keeps the True already assigned above.
                    If glbObjetoForms(intCount).MDIChild = False Then Exit Function
                End If
            Next

            For intCount = 0 To VisualBasic6_Support.Forms6.Count - 1
                If VisualBasic6_Support.Forms6(intCount) Is My.Forms.m_frmCancelaRelatorio Then
                    Exit Function
                End If
            Next

            supMDIFormQueryUnload = False

        Catch Excecao As Exception
            If supTrataErro(Err, "") Then Stop
            supMDIFormQueryUnload = False
        End Try

    End Function

    'PROCEDIMENTO PARA CRIAR DIRETÓRIO (E SUBDIRETÓRIOS)
    '----------------------------------------------------------------------------------------'
    Public Sub supMkDir(parCaminho As String)

        Dim strNomeDiretorio As String = ""
        Dim rglstrDirs() As String
        Dim intCount As Integer
        Dim lngAttr As Integer

        ' GetFileAttributes returns -1 when the path does not exist. Bit 16 is the directory
        ' attribute, so an existing directory needs no work.
        lngAttr = GetFileAttributes(parCaminho)
        If lngAttr <> -1 Then

            If lngAttr And 16 Then
                Exit Sub
            End If
        End If
        ' A trailing backslash is removed so that Split does not produce an empty last element.
        If Right(parCaminho, 1) = "\" Then
            parCaminho = Left(parCaminho, Len6(parCaminho) - 1)
        End If

        ' Each missing level is created in turn. For "C:\a\b" the pieces are "C:", "a", "b", and
        ' the loop builds "C:\a" and then "C:\a\b".
        rglstrDirs = Split6(parCaminho, "\", -1, CompareMethod.Binary)
        strNomeDiretorio = rglstrDirs(0)

        If UBound6(rglstrDirs, 1) = 0 Then

            ' A single piece is either a bare drive such as "C:", which is left alone, or a single
            ' name that MkDir creates relative to the current directory.
            If Right(parCaminho, 1) = ":" Then Exit Sub
            MkDir(parCaminho)

        Else

            ' Individual MkDir failures are ignored inside the loop. The final attribute check
            ' then raises error 52 if the full path still does not exist.
            On Error Resume Next
            For intCount = 1 To UBound6(rglstrDirs, 1)
                strNomeDiretorio = strNomeDiretorio & "\" & rglstrDirs(intCount)

                If Not supDiretorioExiste(strNomeDiretorio) Then
                    MkDir(strNomeDiretorio)
                End If
            Next
            On Error GoTo 0

            lngAttr = GetFileAttributes(parCaminho)
            If lngAttr = -1 Then Err.Raise(52)

        End If

    End Sub

    Public Function supModoDesenvolvimento() As Boolean
        ' define se o programa está rodando em modo de desenvolvimento.
        supModoDesenvolvimento = (InStr(glbVbCommand, "#DESENVOLVIMENTO#") > 0)

    End Function

    ''' <summary>
    ''' Answers True for every mode except "AMBIENTE.INICIALIZA", whose result comes from
    ''' zzzInicializaAmbiente(parValor). "MSGBOX" and unknown modes fall through to True.
    ''' </summary>
    Public Function supModoEspecial(parModo As String, parValor As String) As Object

        Select Case UCase(parModo)

            Case "DEPURADOR", "DEPURADOR.IMPRIME", "DEPURADOR.ARQUIVO"
                Return True

            Case "AMBIENTE.INICIALIZA"
                Return zzzInicializaAmbiente(parValor)

            Case "MSGBOX"

            Case Else

        End Select

        Return True

    End Function

    Public Function supMostraJanelaAbertura() As Boolean

        ' Descrição  : Exibe janela de abertura.

        ' Verifica Ambiente Console.
        If supAmbienteConsole() Then Return True

        ' Executa abertura dependendo do Ambiente.
        Dim objNovo As New clsAbertura
        ' In a console environment the function returns True before this point, so the splash
        ' window is only shown elsewhere.
        objNovo.MostraJanelaAbertura()

        supMostraJanelaAbertura = True
    End Function

    Public Sub supMostraProgresso(parMsg As String, parTitulo As String)
        'apresenta caixa de progresso para o usuário, mostrando que o sistema está ocupado. A implementação de acordo com cada ambiente é feita pelo próprio ambiente, pois por exemplo a configuração de cada página de um site é específica, e não pode ser padronizada como no caso de Windows, onde todos os programas tem o mesmo tipo de caixa.
        'ROTINA: supMostraProgresso
        'OBJETIVO: apresenta caixa de progresso para o usuário, mostrando que o sistema está ocupado
        TALMERIA.supMostraProgresso(parMsg, parTitulo)

    End Sub

    ''' <summary>
    ''' Selects a button on a left-button press. DoEvents6 first lets pending messages run, and
    ''' nothing happens unless the control is really the active control of its parent form.
    ''' </summary>
    Public Sub supMouseDownBotao(parControl As Object, parButton As Short)

        Try

            If Not supTypeOfControl(parControl) Then Exit Sub
            DoEvents6()

            ' Evita Mouse DOWN quando pressiona ALT e duplo click numa mesma opção de menu
            If supActiveControlReal(parControl.Parent).hWnd <> parControl.hWnd Then Exit Sub

            If parButton = vbLeftButton Then
                parControl.Value = True
            End If

        Catch Excecao As Exception

            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

    Public Sub supMoveMouse(parX As Single, parY As Single, Optional parRelativo As Boolean = False)

        ' Descrição  : Move mouse
        ' Palavras-chave: Mouse Move

        Dim rslt As POINTAPI

        Try

            ' In absolute mode rslt stays at zero, so the cursor moves to parX/15, parY/15. In
            ' relative mode that offset is added to the current position. For example, parX = 300
            ' moves 20 units.
            If parRelativo Then
                Call GetCursorPos(rslt)
            End If

            rslt.x += parX / 15
            rslt.y += parY / 15
            Call SetCursorPos(rslt.x, rslt.y)

        Catch Excecao As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

    Public Sub supMsgBox(parMensagem As String, Optional parEstilo As MsgBoxStyle = MsgBoxStyle.OkOnly,
                                                Optional parTitulo As String = "")

        TALMERIA.supMsgBox(parMensagem, parEstilo, parTitulo)
    End Sub

    Public Function supNumericoPreenchido(parCampo As Object, parZeroOK As Boolean) As Boolean

        ' Descrição  : Verifica se o campo numérico está preenchido.
        ' Requisitos : -

        On Error Resume Next

        ' An empty or blank field is always rejected, whatever parZeroOK says.
        If Trim(parCampo.Text) = "" Then
            Call supSMsgBox("Este campo tem conteúdo obrigatório.", 48)
            Call supVoltaCampo(parCampo)
            Return False

        ElseIf CDbl(parCampo.Text) = 0 And Not parZeroOK _
             Or Err.Number <> 0 Then

            Call supSMsgBox("O valor informado é inválido para este campo.", 48)
            Call supVoltaCampo(parCampo)
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Runs after the password is accepted. The environment is configured first, then the
    ''' permissions, and then the flag is set. The password form is unloaded only on the desktop.
    ''' </summary>
    Public Sub supOKSenha()

        Dim objParametros As New clsParametros
        Try

            ' Configura o ambiente.
            objParametros.ConfiguraAmbiente()
            objParametros = Nothing

            zzzConfiguraPermissoes()

            ' Seta Flag.
            glbInformouSenha = 1

            If supAmbienteDesktop() Then
                Unload6(My.Forms.frmSenha)

                ' Arquivo MIGRACAO.INI.
                If glbObjetoApp IsNot Nothing AndAlso supArquivoExiste(supPathCombine(glbObjetoApp.Path, "MIGRACAO.INI")) Then
                    My.Forms.frmMacro.Show(0, Nothing)
                End If
            End If

        Catch Excecao As Exception
            Call supSMsgBox("A validação da senha e das permissões não foi realizada com sucesso." & vbCrLf & vbCrLf &
                            "Motivo original do problema: " & Err.Description, 16)
        End Try
    End Sub

    Friend Function supOrientacaoRelatorio() As String
        Return TALMERIA.supOrientacaoRelatorio()
    End Function

    ''' <summary>
    ''' Expects glbVbCommand in the form "user-password", optionally followed by "@..." or
    ''' "#DESENVOLVIMENTO#". For "usr-pw#DESENVOLVIMENTO#" the dash is at 4 and the marker at 7, so
    ''' the password is Mid(cmd, 5, 7-4-1) = "pw".
    ''' </summary>
    Public Function supParametrosValidos() As Boolean

        ' Descrição   : Recupera parâmetros passados via vbCommand (usuário-senha).
        ' Requisitos : -

        Dim rsUsuario As New clsContainer
        Dim strnmUsuario As String = ""
        Dim strnmSenha As String = ""

        Try

            supParametrosValidos = False
            ' Verifica se o VbCommand foi passado quando o aplicativo foi chamado.
            If Trim(glbVbCommand) = "" Then
                supParametrosValidos = False
                Exit Function
            End If

            ' Pega Nome Usuário.
            If InStr(glbVbCommand, "-") > 0 Then strnmUsuario = Left(glbVbCommand, InStr(glbVbCommand, "-") - 1)

            ' Pega VbCommand Senha.
            If InStr(glbVbCommand, "#DESENVOLVIMENTO#") > 0 Then
                strnmSenha = Mid(glbVbCommand, InStr(glbVbCommand, "-") + 1,
                                           InStr(glbVbCommand, "#DESENVOLVIMENTO#") -
                                           InStr(glbVbCommand, "-") - 1)

            ElseIf InStr(glbVbCommand, "@") > 0 Then
                strnmSenha = Mid(glbVbCommand, InStr(glbVbCommand, "-") + 1,
                                           InStr(glbVbCommand, "@") -
                                           InStr(glbVbCommand, "-") - 1)

            Else
                ' The length Len6(glbVbCommand) always reaches past the end, so Mid returns
                ' everything after the dash.
                strnmSenha = Mid(glbVbCommand, InStr(glbVbCommand, "-") + 1, Len6(glbVbCommand))
            End If

            If Not xxxConsulta_Usuario_Por_Nome_Senha(strnmUsuario, strnmSenha, rsUsuario) Then Exit Function

            ' When no user matches, the function returns False and leaves the global user
            ' fields unchanged.
            If rsUsuario.EOF Then Exit Function

            glbCdUsuario = CShort(rsUsuario.Fields("cdUsuario").AsInteger)
            glbnmCompletoUsuario = rsUsuario.Fields("nmCompletoUsuario").AsString
            glbnmUsuario = rsUsuario.Fields("nmUsuario").AsString

            ' The logging flag is refreshed from the parameters table, with the current value
            ' passed along with the request.
            glbInUtilizacaoLog = xxxRetorna_Parametros_inUtilizacaoLog(glbInUtilizacaoLog)

            supParametrosValidos = True
            Exit Function

        Catch Excecao As Exception

            If supTrataErro(Err, "") Then Stop
            supParametrosValidos = False
        End Try

    End Function

    Public Function supPathCombine(ParamArray parPaths() As String) As String

        Return supPathCombineArray(parPaths)

    End Function

    Friend Function supPathCombineArray(parPaths() As String) As String

        Dim PathCombinado As String = ""

        ' Joins parts with exactly one backslash between them when the left side lacks one.
        ' ("C:\app", "MIGRACAO.INI") and ("C:\app\", "MIGRACAO.INI") both give
        ' "C:\app\MIGRACAO.INI". Leading empty parts are skipped because the accumulator stays
        ' empty.
        For Each strWrkPath In parPaths
            If PathCombinado = "" Then

                PathCombinado = strWrkPath

            Else
                If Right(PathCombinado, 1) <> "\" Then PathCombinado = PathCombinado & "\"
                PathCombinado = PathCombinado & strWrkPath

            End If
        Next

        Return PathCombinado

    End Function

    ''' <summary>
    ''' Both permission checks share zzzPermiteOperacao. They differ only in the labels and in the
    ''' permitted constant, which is the same one supLePermissoesFuncao assigns when access is
    ''' allowed.
    ''' </summary>
    Public Function supPermiteExclusao(parForm As Object, parDesabilitaBotao As Boolean,
                                   parEmiteMensagem As Boolean) As Boolean
        supPermiteExclusao = _
         zzzPermiteOperacao("Exclusão", "Exclui", EXCLUSAO_PERMITIDA, parForm, parDesabilitaBotao,
                            parEmiteMensagem)
    End Function
    Public Function supPermiteGravacao(parForm As Object, parDesabilitaBotao As Boolean, parEmiteMensagem As Boolean) As Boolean

        supPermiteGravacao =
         zzzPermiteOperacao("Gravação", "Grava", GRAVACAO_PERMITIDA, parForm, parDesabilitaBotao,
                            parEmiteMensagem)
    End Function

    Public Function supPresumeVersaoWindows() As String

        ' Reads the Windows product name from the registry. The OS version string is used when the
        ' value is missing, and Registry.GetValue returns Nothing when the key itself is absent,
        ' which CStr turns into an empty string.
        Return CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Microsoft\Windows NT\CurrentVersion",
                                            "ProductName",
                                            Environment.OSVersion.ToString()))
    End Function

#End Region

End Module
