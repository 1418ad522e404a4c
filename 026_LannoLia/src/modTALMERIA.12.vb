' Startup and session routines for the main application, sharing module-wide globals (current
' user, authorizing user, logging flags, the MDI form) with the rest of the partial module.
' Startup refuses to run while an installer mutex exists and can switch to a console configuration
' for the "/atualiza" switch. The module also checks the stored license-date integrity hash
' against server time and checks the installed .NET Framework release. After login it first
' enables every menu and toolbar button, then disables those tied to options the user is denied.
' Security log writing depends on zzzLogApagaAntigo having loaded glbInUtilizacaoLog from the
' parameters.
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Security.Cryptography
Imports Newtonsoft.Json
Imports PrilaLio
Imports System.Windows.Forms.DataVisualization.Charting
Imports Microsoft.Win32
Imports VBLibrary
Imports VBLibrary.VB6Methods

Partial Public Module modTALMERIA
    '-------------------------------------------------------------------------'
    'Declaração das variáveis do módulo

    '-------------------------------------------------------------------------'
    Private Sub zzzConfiguraPermissoes()

        ' Enables every menu and button on the MDI form, then disables each one whose tag matches
        ' an option returned by xxxConsulta_PermissaoNegada for glbCdUsuario. It handles two
        ' layouts: standalone VB6 command buttons whose images come from the "pclBotoes" picture
        ' clip, or a single button bar named "sbbButtonBar".
        Dim lngCount As Integer
        Dim clsDB As Object = Nothing
        Dim grdGrid As Object = Nothing
        Dim objCtl As Object = Nothing
        Dim blnVB6850 As Boolean
        Dim ctr As Short
        Dim icount As Short
        Dim strKeyLogado As String = ""
        Dim strKeyBloqueado As String = ""

        ' With no MDI form there are no controls to configure, so nothing happens.
        If Not supTemMDI() Then Exit Sub

        clsDB = glbMDI.Controls6

        Dim intMax As Integer
        intMax = clsDB.Count - 1

        blnVB6850 = False

        'Verificar se o sistema é no modelo botões VB6 (VB6.0-8.50)
        For lngCount = 0 To intMax
            ' One picture clip anywhere on the form switches every later step to the
            ' command-button layout.
            If TypeOf clsDB(lngCount) Is VB6PictureClip Then blnVB6850 = True : Exit For
        Next

        intMax = clsDB.Count - 1

        'Configuração dos controles existentes (MDI Form já teve todos os seus controles criados antes da execução desta rotina)
        For lngCount = 0 To intMax

            objCtl = clsDB(lngCount)

            If TypeOf objCtl Is VB6Menu Then
                objCtl.Enabled = True
            End If

            If blnVB6850 Then
                If TypeOf objCtl Is VB6CommandButton Then
                    objCtl.Enabled = True

                    ' The first three tag characters are a number n, and cell 2n-2 holds the
                    ' enabled image. For tag "005…" that is cell 8, while the disabled image in
                    ' cell 9 is set further down.
                    objCtl.Picture = clsDB("pclBotoes").GraphicCell(2 * CShort(Mid(objCtl.Tag, 1, 3)) - 2)
                End If
            Else
                If supTypeOfSUButtonBar(objCtl) Then
                    For ctr = 1 To objCtl.Buttons.Count
                        objCtl.ButtonEnabled(objCtl.Buttons(ctr).Name) = True
                    Next
                End If
            End If
        Next

        If Not blnVB6850 Then
            ' Builds ";key1;key2;…;" in button order, so a key's position in this string gives its
            ' 1-based button index. A leading three-digit number is removed first, and up to 20
            ' characters of key are kept.
            strKeyBloqueado = ";"

            grdGrid = clsDB("sbbButtonBar")
            With grdGrid
                'Carrega o tag dos botões que serão utilizados para bloquear os botões.
                For ctr = 1 To .Buttons.Count
                    If IsNumeric6(Left(.Buttons(ctr).Tag, 3)) Then
                        strKeyBloqueado &= Mid(.Buttons(ctr).Tag, 4, 20) & ";"
                    Else
                        strKeyBloqueado &= .Buttons(ctr).Tag & ";"
                    End If
                Next
            End With

        End If

        Dim clsloadUsuario As clsContainer
        clsloadUsuario = New clsContainer
        'Bloqueio dos itens de menu, conforme o caso
        If Not xxxConsulta_PermissaoNegada(glbCdUsuario, clsloadUsuario) Then
            ' A failed permission query stops the routine with an error instead of leaving every
            ' control enabled.
            Err.Raise(vbObjectError, "zzzConfiguraPermissoes", "Erro na chamada de zzzConfiguraPermissoes")
        End If

        Dim strChave As String = ""

        Do While Not clsloadUsuario.EOF
            strChave = clsloadUsuario.Fields("chOpcao").AsString

            intMax = clsDB.Count - 1

            For lngCount = 0 To intMax
                objCtl = clsDB(lngCount)

                If TypeOf objCtl Is VB6Menu Then
                    ' A menu tag starting with "@" is compared without that prefix, so "@CAD01"
                    ' matches option "CAD01".
                    If Left(objCtl.Tag, 1) = "@" Then
                        If Mid(objCtl.Tag, 2) = strChave Then objCtl.Enabled = False
                    Else
                        If objCtl.Tag = strChave Then objCtl.Enabled = False
                    End If
                End If

                If blnVB6850 Then
                    If TypeOf objCtl Is VB6CommandButton Then
                        If Mid(objCtl.Tag, 4, 20) = strChave Then
                            objCtl.DisabledPicture = clsDB("pclBotoes").GraphicCell((2 * CShort(Mid(objCtl.Tag, 1, 3))) - 1)
                            objCtl.Enabled = False
                        End If

                    End If
                Else
                    ' The button index is the number of semicolons up to and including the one
                    ' that opens the matching key. With ";A;B;C;" and key "B", InStr finds ";B;"
                    ' at 3, Left gives ";A;" (length 3), which has 1 character apart from
                    ' semicolons, so 3-1 = 2 selects the second button.
                    If InStr(strKeyBloqueado, ";" & strChave & ";") > 0 Then
                        icount = Len6(Left(strKeyBloqueado, InStr(strKeyBloqueado, ";" & strChave & ";")))
                        icount = icount - Len6(Replace(Left(strKeyBloqueado, InStr(strKeyBloqueado, ";" & strChave & ";")), ";", ""))
                        strKeyLogado = grdGrid.Buttons(icount).Name
                        grdGrid.ButtonEnabled(strKeyLogado) = False
                    End If

                End If

            Next lngCount

            clsloadUsuario.MoveNext()

        Loop

    End Sub
    '-------------------------------------------------------------------------'
    Private Function zzzInicializaAmbiente(ByVal parParametros As String) As Boolean

        ' Returns False only when the installer mutex check fails, and that stops startup.
        ' Otherwise it scans the raw command line for switches.
        Dim blnAtualiza As Boolean
        Dim strArquivoSaida As String = Nothing

        If Not zzzVerificaMutexInstalador() Then Return False

        For Each argument As String In Environment.GetCommandLineArgs
            If supTextoIguais(argument, "/atualiza") Then
                blnAtualiza = True
            End If
            If supTextoInicia(argument, "/saida:") Then
                ' Drops the seven characters of "/saida:", so "/saida:out.txt" yields "out.txt".
                ' If the switch is absent the output file stays Nothing.
                strArquivoSaida = argument.Substring(7)
            End If
        Next

        If blnAtualiza Then
            supConfiguraTALMERIA(New clsTALMERIAConsole(strArquivoSaida))
        End If

        zzzInicializaAmbiente = True

    End Function
    '-------------------------------------------------------------------------'
    Private Function zzzLog(parEvento As Short, parChave As String, parNome As String, parDescricao As String) As Boolean


        ' Writes one security log row for an event. Returns True without writing when logging is
        ' off, unless preservation days are set and the event is 3, 4 or 8. Returns False when a
        ' lookup or insert fails, and also when any exception occurs.
        Dim strNmAutorizador As String = ""
        Dim clsContainer As clsContainer
        Dim clsDataUsuario As clsContainer

        clsContainer = New clsContainer
        clsDataUsuario = New clsContainer


        Try
            'o IF serve para caso o sistema não utilize, mas tenha a dias preserva gerado para em algum momento em que seja informado, apagar entre os dias pre-servados.
            If Not (glbInUtilizacaoLog Or (glbDiasPreservaLogSeguranca > 0 And (parEvento = 3 Or parEvento = 4 Or parEvento = 8))) Then Return True

            ' Event 8 is logged with blank user fields and user code 0, so it needs no user
            ' lookup.
            If parEvento = 8 Then
                clsContainer.Fields("cdUsuario").AsInteger = 0
                clsContainer.Fields("nmCompletoUsuario").AsString = ""
                clsContainer.Fields("nrMatricula").AsString = ""
                clsContainer.Fields("nrCPFCGC").AsCurrency = 0
                clsContainer.Fields("nmUsuarioAutorizador").AsString = ""
            Else
                If glbCdUsuarioAutorizador = 0 Then
                    strNmAutorizador = ""
                Else
                    strNmAutorizador = xxxRetorna_Usuario_nmCompletoUsuario(glbCdUsuarioAutorizador)
                    ' The authorizing user is consumed by this entry: resetting it to 0 means the
                    ' next log row records no authorizer.
                    glbCdUsuarioAutorizador = 0
                End If

                'Conversão detalhada em #13089 para que seja posível identificar que um usuário já esteve no banco de dados
                If Not xxxConsulta_Usuario(glbCdUsuario, clsDataUsuario) Then Return False

                ' When general logging is off, the row exists only because of the preservation
                ' rule, and the user code is stored negated, e.g. user 42 becomes -42.
                clsContainer.Fields("cdUsuario").AsInteger = clsDataUsuario.FieldByName("cdUsuario").AsInteger * If(glbInUtilizacaoLog, 1, -1)

                clsContainer.Fields("nmCompletoUsuario").AsString = clsDataUsuario.FieldByName("nmCompletoUsuario").AsString
                clsContainer.Fields("nrMatricula").AsString = clsDataUsuario.FieldByName("nrMatricula").AsString
                clsContainer.Fields("nrCPFCGC").AsCurrency = clsDataUsuario.FieldByName("nrCPFCGC").AsCurrency
                clsContainer.Fields("nmUsuarioAutorizador").AsString = strNmAutorizador
            End If
            clsContainer.Fields("chOpcao").AsString = parChave
            clsContainer.Fields("dsOpcao").AsString = parNome
            clsContainer.Fields("tpEvento").AsInteger = parEvento
            clsContainer.Fields("nmComputador").AsString = Left(supRetornaNomeUsuarioComputador(), 100)
            ' Passes True so the IP is read fresh for each log row and the cached value is
            ' refreshed at the same time.
            clsContainer.Fields("dsEnderecoIP").AsString = zzzRetornaIPCache(True)
            clsContainer.Fields("dsAtualizacao").AsString = parDescricao
            If Not xxxInsere_Log(clsContainer) Then Return False

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function
    '-------------------------------------------------------------------------'
    Private Function zzzLogApagaAntigo() As Boolean

        ' Loads log parameters into glbInUtilizacaoLog, then prunes old log rows. Pruning runs
        ' only when logging or preservation is active and the parameter nrDiasUltimaRemocao is
        ' greater than 0. The last-removal date is recorded before any deletion.
        Dim clsTemp As clsContainer
        Dim nrDias As Integer

        clsTemp = New clsContainer

        'Início dos dados de inicialização
        If Not xxxConsulta_Parametros_Log(clsTemp) Then Return False

        glbInUtilizacaoLog = clsTemp.FieldByName("inUtilizacaoLog").AsBoolean

        'Verifica se desejam que seja apagado o histórico ou se já foi rodado algumas rotinas, isto é executado somente se já foi rodado alguma rotina
        If (glbInUtilizacaoLog Or glbDiasPreservaLogSeguranca > 0) AndAlso clsTemp.FieldByName("nrDiasUltimaRemocao").AsInteger > 0 Then
            ' This update runs before the deletions, so a deletion that fails afterwards still
            ' leaves the removal date changed.
            If Not xxxAltera_Parametros_dtUltimaRemocaoLog() Then Return False

            'Testa-se se é permitido que o sistema efetue essa limpeza automática, o historio é apagado quando não esta mais em uso
            If glbInUtilizacaoLog AndAlso clsTemp.FieldByName("inLimpezaAutomatica").AsBoolean Then

                nrDias = clsTemp.FieldByName("nrDias").AsInteger

                ' Automatic cleanup first calls xxxAltera_Log_Seguranca and then deletes the
                ' regular log with the parameter's day count. The preservation window is applied
                ' separately below, with its own day count.
                If Not xxxAltera_Log_Seguranca(nrDias) Then Return False
                If Not xxxApaga_Log(False, nrDias) Then Return False

            End If

            If glbDiasPreservaLogSeguranca > 0 Then
                If Not xxxApaga_Log(True, glbDiasPreservaLogSeguranca) Then Return False

            End If
        End If
        'Fim dos dados de inicialização

        Return True

    End Function
    '-------------------------------------------------------------------------'
    Private Sub zzzLogRemotoAcessoFuncao(parChaveOpcao As String, parNomeOpcao As String)

        ' Sends a remote "SU_INF_0004" record for the chosen menu option. The "&" accelerator
        ' markers are removed, so "&Cadastro" is sent as "Cadastro". Errors go to supTrataErro and
        ' are not returned to the caller.
        Dim clsContainer As clsContainer = New clsContainer
        Try
            clsContainer.Fields("Chave").AsString = parChaveOpcao
            clsContainer.Fields("Opcao").AsString = Replace(parNomeOpcao, "&", "")

            supLogRemoto("SU_INF_0004", clsContainer)
        Catch excRuntime As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub
    '-------------------------------------------------------------------------'
    Private Function zzzPermiteOperacao(parOperacao As String, parBotao As String, parTag As String, parForm As Object, parDesabilitaBotao As Boolean, parEmiteMensagem As Boolean) As Boolean

        ' Returns True only when a button named parBotao exists and its tag equals parTag. A
        ' missing form control, button bar or button leaves blnCompativel False, which denies the
        ' operation and can show the message.
        Dim ctlBotao As ISUControl = Nothing
        Dim ctlButtonBar As ISUButtonBar = Nothing
        Dim blnCompativel As Boolean

        ' An expired current date denies every operation before any control lookup.
        If supDataAtualExpirada() Then Return False

        'Testa se o form é compatível com o parâmetro para que se a correta tag associada ao botão que pretendia-se desabilitar
        'no caso de não ser possível encontrar-se a tag correta, então imprime mensagem de erro e retorna false.
        Try
            ' Lookups that throw are ignored here and just leave the variable Nothing. A
            ' "cmd"-prefixed command button is tried first, and the button bar is only a fallback.
            ctlButtonBar = parForm.Controls6("sbbButtonBar")
        Catch
        End Try

        Try
            ctlBotao = parForm.Controls6("cmd" & parBotao)
        Catch
        End Try

        If ctlBotao Is Nothing AndAlso Not ctlButtonBar Is Nothing Then
            ctlBotao = ctlButtonBar.Buttons(parBotao)
        End If

        If Not ctlBotao Is Nothing Then
            blnCompativel = (ctlBotao.Tag = parTag)

            'Desabilita o botão quando a operação não é compatível
            If Not blnCompativel And parDesabilitaBotao Then ctlBotao.Enabled = False
        End If

        If Not blnCompativel And parEmiteMensagem Then
            supSMsgBox(parOperacao + " não permitida para este usuário.", 48)
        End If

        Return blnCompativel

    End Function
    '-------------------------------------------------------------------------'
    Private Function zzzRetornaIPCache(parAtualizar As Boolean) As String

        ' Keeps the IP address in the property "EnderecoIP" and calls supRetornaIP only when asked
        ' to refresh or when nothing is stored yet.
        Dim strIP As String

        strIP = supRetornaPropriedade("EnderecoIP", "")
        If parAtualizar Or strIP = "" Then
            strIP = supRetornaIP()
            supAtribuiPropriedade("EnderecoIP", strIP)
        End If

        Return strIP

    End Function
    '-------------------------------------------------------------------------'
    Private Function zzzVerificaBloqueioSistema() As Boolean
        'Commando #5665 - retirado o & vbCrLf e acrescentado supSMsgBox(...)

        Dim clsContainer As clsContainer
        ' Skipped in DLL mode. Otherwise it validates the stored last-access date against its
        ' SHA-1 text and the server clock. If a problem is found, continuing requires a
        ' "DesbloqueioSistema" token authorization. Any exception goes to supTrataErro and returns
        ' False.
        Dim strMsg As String = ""
        Dim strHash As String = ""

        clsContainer = New clsContainer

        Try

            If supEhDll() Then Return True

            'Início da validação de integridade dos parâmetros de data

            If Not xxxConsulta_Parametros_Integridade(clsContainer) Then
                supSMsgBox("Não foi possível determinar a data de licenciamento do sistema. Favor contatar a filial mais próxima para regularizar a situação. Todos os pedidos estão submetidos às condições descritas no licenciamento do sistema.", 48)
                Return False
            End If

            If clsContainer.EOF Then
                strMsg = "Existe uma falha de integridade na obtenção dos dados de utilização do sistema."
            Else

                ' The hash covers the date written as "#MM/DD/YYYY HH:NN:SS#". The stored value is
                ' written by the update further down in this routine using the same format.
                strHash = supComputaSHA1Hex("#" & Format6(clsContainer.Fields("dtAcesso").AsDate, "MM/DD/YYYY HH:NN:SS") & "#")

                If strHash <> "" Then
                    ' A hash mismatch does not set strMsg, so it never blocks. The warning appears
                    ' only when the domain check below passes.
                    If clsContainer.Fields("dsIntegridade").AsString <> strHash Then
                        If supDominioJalbeniaOuDesenvolvimento() Then
                            supSMsgBox("Existe uma falha de integridade na validação da utilização do sistema. A execução continuará normalmente, no entanto, consulte a equipe de arquitetura para obter maiores informações sobre como normalizar a situação.", 16)
                        End If
                    End If

                    'verifica se a data se baseia no relógio do servidor para evitar que o cliente force sua própria data para tempos passados
                    If VB6VariantMethods.DateDiff6("h", clsContainer.Fields("dtServidor").AsDate, clsContainer.Fields("dtAcesso").AsDate) > 3 Then
                        ' DateDiff6 with "h" counts hours from dtServidor to dtAcesso. A last
                        ' access more than 3 hours ahead of the server date, e.g. server 08:00 and
                        ' access 12:00, is treated as a clock set backwards.
                        strMsg = String.Format("Existe uma falha de integridade na validação da data de utilização do sistema. A data do servidor ({0}) é inferior ao último acesso registrado.", clsContainer.Fields("dtServidor").AsDate)
                    End If

                End If

            End If

            If strMsg <> "" Then
                supSMsgBox(strMsg & " Favor contatar a filial mais próxima para regularizar a situação. Todos os pedidos estão submetidos às condições descritas no licenciamento do sistema.", 48)
                If Not supVerificaAutorizacaoToken("DesbloqueioSistema", "", "", True) Then Return False
            End If

            ' The stored access stamp is rewritten only when it differs from server time by more
            ' than 15 minutes in either direction. For example, access 10:00 and server 10:20
            ' gives a difference of 20, which triggers the update.
            If Abs6(VB6VariantMethods.DateDiff6("n", clsContainer.Fields("dtServidor").AsDate, clsContainer.Fields("dtAcesso").AsDate)) > 15 Then

                strMsg = "#" & Format6(clsContainer.Fields("dtServidor").AsDate, "MM/DD/YYYY HH:NN:SS") & "#"

                strHash = supComputaSHA1Hex(strMsg)

                If strHash <> "" Then
                    ' The date is saved without the "#" signs, while the hash covers the text with
                    ' them. This matches how the check above rebuilds the string before hashing.
                    strMsg = Replace(strMsg, "#", "")
                    xxxAltera_Parametros_dtAcesso_dsIntegridade(strMsg, strHash)
                End If

            End If
            'Fim da validação de integridade dos parâmetros de data

            Return True

        Catch excRunTime As Exception
            If supTrataErro(Err, "") Then Stop
            'Retorno falso à rotina chamadora indicando anormalidade na definição elegível para acesso
            Return False
        End Try

    End Function


    Private Function zzzVerificaMutexInstalador() As Boolean

        ' Returns False when the named installer mutex exists or the check throws. In either case
        ' startup does not continue.
        Dim lngMutex As Integer
        Dim strTitulo As String = ""
        Dim strMensagem As String = ""
        Dim lngInstalando As Integer

        Try
            'Evitar execução do sistema durante instalação
            '1048576=SYNCHRONIZE
            lngMutex = OpenMutex(1048576, 0, "MutexInstaladorTorravo")
            ' A nonzero handle means another process created the mutex. The handle is closed at
            ' once because it is only used to test whether the mutex exists.
            If lngMutex <> 0 Then
                CloseHandle(lngMutex)
                strTitulo = "Mensagem de advertência"
                strMensagem = "Existe um processo de instalação ou atualização em andamento. A execução do sistema foi abortada."
                ' With server handle 0 and session -1, the warning is shown as a message box in
                ' the current session rather than through the application's own dialogs.
                WTSSendMessage(0, &HFFFFFFFF, strTitulo, Len6(strTitulo), strMensagem, Len6(strMensagem), vbExclamation, 0, lngInstalando, 0)

                Return False
            End If

            Return True
        Catch excRunTime As Exception
            Return False

        End Try
    End Function


    Private Function zzzVerificaVersaoNetFramework() As Boolean
        Dim strVersao As String

        ' Reads the .NET Framework 4 "Release" registry value. Release 393295 or higher passes. A
        ' lower value shows a warning, closes the application and returns False.
        If supEhDll() Then Return True

        Dim release As Integer = Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\NET Framework Setup\NDP\v4\Full", "Release", 0)

        If release >= 393295 Then
            Return True
        End If

        ' Turns the Release number into a readable version for the message. A missing value reads
        ' as 0 and stays "desconhecida".
        strVersao = "desconhecida"
        If release >= 528040 Then
            strVersao = "4.8 ou superior"
        ElseIf release >= 461808 Then
            strVersao = "4.7.2"
        ElseIf release >= 461308 Then
            strVersao = "4.7.1"
        ElseIf release >= 460798 Then
            strVersao = "4.7"
        ElseIf release >= 394802 Then
            strVersao = "4.6.2"
        ElseIf release >= 394254 Then
            strVersao = "4.6.1"
        ElseIf release >= 393295 Then
            strVersao = "4.6"
        ElseIf release >= 379893 Then
            strVersao = "4.5.2"
        ElseIf release >= 378675 Then
            strVersao = "4.5.1"
        ElseIf release >= 378389 Then
            strVersao = "4.5"
        End If

        supSMsgBox(String.Format("Existe a necessidade de atualizar a versão do Microsoft .NET Framework de seu computador.{0}{0}Detectamos que você está com a versão {1} e a Microsoft continuará mantendo em funcionamento somente a versão 4.6 ou superiores. Por esse motivo, a partir de 11/03/2022 a solução de produtos GARMETIX também se manterá compatível na versão mínima 4.6.{0}{0}Sugerimos que providencie a atualização diretamente para a versão 4.8 do Microsoft .NET Framework que está disponível no seguinte endereço:{0}{0}http://go.microsoft.com/fwlink/?linkid=2088631", vbNewLine, strVersao), vbExclamation)

        ' The application is closed here, so the False returned below is only a formality for
        ' callers.
        supEncerraAplicacao()
        Return False

    End Function

End Module
