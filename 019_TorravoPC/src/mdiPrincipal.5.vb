' Menu click handlers for the main MDI form. Most follow one sequence: check authorization, store
' the menu's HelpContextID in glbContextIDFuncao, load the function's permissions, log the access,
' then show the matching form non-modally. Handlers written with On Error GoTo send failures to
' supVerificaErro, which picks between retrying the failing statement and clearing the form.
' Handlers written with Try/Catch show a message instead. The user-switch handler is the
' exception: it closes open forms, asks for the password again, may open the agenda for the new
' user, reloads integration settings and checks for CDA updates.
Imports LannoLia
Imports VBLibrary
Imports VisualBasic6_Support


Partial Friend Class mdiPrincipal
    Inherits PrilaLio.SUMdiForm

    ''' <summary>
    ''' Opens the parameters window through clsParametros after the authorization, permission and
    ''' log steps. Unlike the menu handlers below, it does not set glbContextIDFuncao.
    ''' </summary>
    Private Sub mnuParametros_Click() Handles mnuParametros.Click

        Dim objParametros As New clsParametros

        Try

            ' Authorization comes first. A False result leaves before permissions are read or
            ' anything is logged, so a refused access leaves no log entry from this handler.
            If Not supVerificaAutorizacao(mnuParametros, "") Then
                Exit Sub
            End If

            Call supLePermissoesFuncao(mnuParametros)

            Call supLog(mnuParametros, "")

            Call objParametros.MostraJanela()

            objParametros = Nothing

        Catch ex As Exception
            ' Inside a Catch block VB fills Err from the caught exception, so the translated
            ' message describes ex even though ex is not used directly.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' Template handler for the on-error style: authorize, set the help context, read permissions,
    ''' log, show the form.
    ''' </summary>
    Private Sub mnuProcessosporArea_Click() Handles mnuProcessosPorArea.Click

        On Error GoTo Trata_Erro

        If Not supVerificaAutorizacao(mnuProcessosPorArea, "") Then
            Exit Sub
        End If

        ' Assigned only after authorization succeeds, so a refused click leaves the previous
        ' function's help context in the global.
        glbContextIDFuncao = mnuProcessosPorArea.HelpContextID

        Call supLePermissoesFuncao(mnuProcessosPorArea)

        Call supLog(mnuProcessosPorArea, "")

        ' vbNormal shows the form modelessly, so the handler returns at once and the form runs on
        ' its own.
        Call frmGProcessosPorArea.Show(vbNormal)

        Exit Sub

Trata_Erro:

        ' A failure may leave a busy cursor set by the called code, so the pointer is reset before
        ' the error is judged.
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' A result of 1 makes Resume run the statement that raised the error again. A result of 2
        ' clears this form through supLimpaForm. Any other value simply ends the handler.
        Select Case supVerificaErro(Err)
            Case 1

                Resume

            Case 2

                Call supLimpaForm(Me)

        End Select


    End Sub

    ''' <summary>
    ''' Same sequence as the area handler, opening the per-subject form.
    ''' </summary>
    Private Sub mnuProcessosporAssunto_Click() Handles mnuProcessosporAssunto.Click

        On Error GoTo Trata_Erro

        If Not supVerificaAutorizacao(mnuProcessosporAssunto, "") Then
            Exit Sub
        End If

        glbContextIDFuncao = mnuProcessosporAssunto.HelpContextID

        Call supLePermissoesFuncao(mnuProcessosporAssunto)

        Call supLog(mnuProcessosporAssunto, "")

        Call frmGProcessosPorAssunto.Show(vbNormal)

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1

                Resume

            Case 2

                Call supLimpaForm(Me)

        End Select


    End Sub

    ''' <summary>
    ''' Same sequence, opening the per-action-type form.
    ''' </summary>
    Private Sub mnuProcessosPorTipoAcao_Click() Handles mnuProcessosPorTipoAcao.Click
        On Error GoTo Trata_Erro

        If Not supVerificaAutorizacao(mnuProcessosPorTipoAcao, "") Then
            Exit Sub
        End If

        glbContextIDFuncao = mnuProcessosPorTipoAcao.HelpContextID

        Call supLePermissoesFuncao(mnuProcessosPorTipoAcao)

        Call supLog(mnuProcessosPorTipoAcao, "")

        Call frmGProcessosPorTipoAcao.Show(vbNormal)

        Exit Sub
Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1

                Resume

            Case 2

                Call supLimpaForm(Me)

        End Select
    End Sub

    ''' <summary>
    ''' Same sequence, opening the certificates report form.
    ''' </summary>
    Private Sub mnuRelCerAjuizadas_Click() Handles mnuRelCerAjuizadas.Click
        On Error GoTo Trata_Erro

        If Not supVerificaAutorizacao(mnuRelCerAjuizadas, "") Then
            Exit Sub
        End If
        glbContextIDFuncao = mnuRelCerAjuizadas.HelpContextID

        Call supLePermissoesFuncao(mnuRelCerAjuizadas)

        Call supLog(mnuRelCerAjuizadas, "")

        Call frmRelacaoCertidoes.Show(vbNormal)

        Exit Sub
Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1

                Resume

            Case 2

                Call supLimpaForm(Me)

        End Select
    End Sub

    ''' <summary>
    ''' Same sequence, opening the process costs report.
    ''' </summary>
    Private Sub mnuRelCustasProcesso_Click() Handles mnuRelCustasProcesso.Click
        On Error GoTo Trata_Erro

        If Not supVerificaAutorizacao(mnuRelCustasProcesso, "") Then
            Exit Sub
        End If
        glbContextIDFuncao = mnuRelCustasProcesso.HelpContextID

        Call supLePermissoesFuncao(mnuRelCustasProcesso)

        Call supLog(mnuRelCustasProcesso, "")

        Call frmRelCustasProcesso.Show(vbNormal)

        Exit Sub
Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1

                Resume

            Case 2

                Call supLimpaForm(Me)

        End Select
    End Sub

    ''' <summary>
    ''' Same sequence, opening the people report.
    ''' </summary>
    Private Sub mnuRelPessoas_Click() Handles mnuRelPessoas.Click
        On Error GoTo Trata_Erro

        If Not supVerificaAutorizacao(mnuRelPessoas, "") Then
            Exit Sub
        End If

        glbContextIDFuncao = mnuRelPessoas.HelpContextID

        Call supLePermissoesFuncao(mnuRelPessoas)

        Call supLog(mnuRelPessoas, "")

        Call frmRelPessoas.Show(vbNormal)

        Exit Sub
Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1

                Resume

            Case 2

                Call supLimpaForm(Me)

        End Select
    End Sub

    ''' <summary>
    ''' Same sequence, opening the processes-by-lawyer report.
    ''' </summary>
    Private Sub mnuRelProcAdvogado_Click() Handles mnuRelProcAdvogado.Click
        On Error GoTo Trata_Erro

        If Not supVerificaAutorizacao(mnuRelProcAdvogado, "") Then
            Exit Sub
        End If
        glbContextIDFuncao = mnuRelProcAdvogado.HelpContextID

        Call supLePermissoesFuncao(mnuRelProcAdvogado)

        Call supLog(mnuRelProcAdvogado, "")

        Call frmRelProcessosAdvogado.Show(vbNormal)

        Exit Sub
Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1

                Resume

            Case 2

                Call supLimpaForm(Me)

        End Select

    End Sub

    ''' <summary>
    ''' Same sequence, opening the report of processes sent to TJ.
    ''' </summary>
    Private Sub mnuRelProcEnviadosTJ_Click() Handles mnuRelProcEnviadosTJ.Click
        On Error GoTo Trata_Erro

        If Not supVerificaAutorizacao(mnuRelProcEnviadosTJ, "") Then
            Exit Sub
        End If
        glbContextIDFuncao = mnuRelProcEnviadosTJ.HelpContextID

        Call supLePermissoesFuncao(mnuRelProcEnviadosTJ)

        Call supLog(mnuRelProcEnviadosTJ, "")

        Call frmRelacaoProcessoEnviadoTJ.Show(vbNormal)

        Exit Sub
Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1

                Resume

            Case 2

                Call supLimpaForm(Me)

        End Select
    End Sub

    ''' <summary>
    ''' Same sequence, opening the general processes report.
    ''' </summary>
    Private Sub mnuRelProcessos_Click() Handles mnuRelProcessos.Click
        On Error GoTo Trata_Erro

        If Not supVerificaAutorizacao(mnuRelProcessos, "") Then
            Exit Sub
        End If
        glbContextIDFuncao = mnuRelProcessos.HelpContextID

        Call supLePermissoesFuncao(mnuRelProcessos)

        Call supLog(mnuRelProcessos, "")

        Call frmRelacaoProcessos.Show(vbNormal)

        Exit Sub
Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1

                Resume

            Case 2

                Call supLimpaForm(Me)

        End Select
    End Sub

    ''' <summary>
    ''' Same sequence, opening the person record report.
    ''' </summary>
    Private Sub mnuRelProntuarioPessoas_Click() Handles mnuRelProntuarioPessoas.Click
        On Error GoTo Trata_Erro

        If Not supVerificaAutorizacao(mnuRelProntuarioPessoas, "") Then
            Exit Sub
        End If
        glbContextIDFuncao = mnuRelProntuarioPessoas.HelpContextID

        Call supLePermissoesFuncao(mnuRelProntuarioPessoas)

        Call supLog(mnuRelProntuarioPessoas, "")

        Call frmRelProntuarioPessoa.Show(vbNormal)

        Exit Sub
Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1

                Resume

            Case 2

                Call supLimpaForm(Me)

        End Select
    End Sub

    ''' <summary>
    ''' Same sequence, opening the process record report.
    ''' </summary>
    Private Sub mnuRelProntuarioProcesso_Click() Handles mnuRelProntuarioProcesso.Click
        On Error GoTo Trata_Erro

        If Not supVerificaAutorizacao(mnuRelProntuarioProcesso, "") Then
            Exit Sub
        End If
        glbContextIDFuncao = mnuRelProntuarioProcesso.HelpContextID

        Call supLePermissoesFuncao(mnuRelProntuarioProcesso)

        Call supLog(mnuRelProntuarioProcesso, "")

        Call frmRelProntuarioProcesso.Show(vbNormal)

        Exit Sub
Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1

                Resume

            Case 2

                Call supLimpaForm(Me)

        End Select
    End Sub

    ''' <summary>
    ''' Same sequence, opening the general tables report.
    ''' </summary>
    Private Sub mnuRelTabGerais_Click() Handles mnuRelTabGerais.Click
        On Error GoTo Trata_Erro

        If Not supVerificaAutorizacao(mnuRelTabGerais, "") Then
            Exit Sub
        End If
        glbContextIDFuncao = mnuRelTabGerais.HelpContextID

        Call supLePermissoesFuncao(mnuRelTabGerais)

        Call supLog(mnuRelTabGerais, "")

        Call frmRelTabelasGerais.Show(vbNormal)

        Exit Sub
Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1

                Resume

            Case 2

                Call supLimpaForm(Me)

        End Select
    End Sub

    ''' <summary>
    ''' Same sequence, opening the location tables report.
    ''' </summary>
    Private Sub mnuRelTabLocalizacao_Click() Handles mnuRelTabLocalizacao.Click
        On Error GoTo Trata_Erro

        If Not supVerificaAutorizacao(mnuRelTabLocalizacao, "") Then
            Exit Sub
        End If
        glbContextIDFuncao = mnuRelTabLocalizacao.HelpContextID

        Call supLePermissoesFuncao(mnuRelTabLocalizacao)

        Call supLog(mnuRelTabLocalizacao, "")

        Call frmRelTabelasLocalizacao.Show(vbNormal)

        Exit Sub
Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1

                Resume

            Case 2

                Call supLimpaForm(Me)

        End Select
    End Sub

    ''' <summary>
    ''' The about window needs no authorization or permission loading; only the access is logged
    ''' before clsSobre shows it.
    ''' </summary>
    Private Sub mnuSobre_Click() Handles mnuSobre.Click
        Dim objSobre As New clsSobre

        On Error GoTo Trata_Erro

        Call supLog(mnuSobre, "")
        Call objSobre.MostraJanelaSobre()

        objSobre = Nothing

        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1

                Resume

            Case 2

                Call supLimpaForm(Me)

        End Select
    End Sub

    ''' <summary>
    ''' Logs and shows the news without any authorization check. The catch displays the full
    ''' exception text from ToString, not a translated message.
    ''' </summary>
    Private Sub mnuNovidades_Click() Handles mnuNovidades.Click
        Try
            supLog(mnuNovidades, "")
            ExibeNovidades(True)
        Catch ex As Exception
            supSMsgBox(ex.ToString, vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Same sequence, opening the expected versus realized sucumb form.
    ''' </summary>
    Private Sub mnuSucumbPrevistaXRealizada_Click() Handles mnuSucumbPrevistaXRealizada.Click
        On Error GoTo Trata_Erro

        If Not supVerificaAutorizacao(mnuSucumbPrevistaXRealizada, "") Then
            Exit Sub
        End If
        glbContextIDFuncao = mnuSucumbPrevistaXRealizada.HelpContextID

        Call supLePermissoesFuncao(mnuSucumbPrevistaXRealizada)

        Call supLog(mnuSucumbPrevistaXRealizada, "")

        Call frmGSucumbPrevXRealizada.Show(vbNormal)

        Exit Sub
Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1

                Resume

            Case 2

                Call supLimpaForm(Me)

        End Select
    End Sub

    ''' <summary>
    ''' Same sequence, opening the file type form.
    ''' </summary>
    Private Sub mnuTipoArquivo_Click() Handles mnuTipoArquivo.Click
        On Error GoTo Trata_Erro

        If Not supVerificaAutorizacao(mnuTipoArquivo, "") Then
            Exit Sub
        End If
        glbContextIDFuncao = mnuTipoArquivo.HelpContextID

        Call supLePermissoesFuncao(mnuTipoArquivo)

        Call supLog(mnuTipoArquivo, "")

        Call frmTipoArquivo.Show(vbNormal)

        Exit Sub
Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1

                Resume

            Case 2

                Call supLimpaForm(Me)

        End Select
    End Sub

    ''' <summary>
    ''' Same sequence, opening the person type form.
    ''' </summary>
    Private Sub mnuTipoPessoa_Click() Handles mnuTipoPessoa.Click
        On Error GoTo Trata_Erro

        If Not supVerificaAutorizacao(mnuTipoPessoa, "") Then
            Exit Sub
        End If
        glbContextIDFuncao = mnuTipoPessoa.HelpContextID

        Call supLePermissoesFuncao(mnuTipoPessoa)

        Call supLog(mnuTipoPessoa, "")

        Call frmTipoPessoa.Show(vbNormal)

        Exit Sub
Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1

                Resume

            Case 2

                Call supLimpaForm(Me)

        End Select
    End Sub

    ''' <summary>
    ''' Switches the logged-in user: closes every form, re-enables the menus, shows the password
    ''' dialog modally, opens the agenda if the new user asks for it, reloads integration settings
    ''' and checks for CDA updates.
    ''' </summary>
    Private Sub mnuTrocaUsuario_Click() Handles mnuTrocaUsuario.Click
        On Error GoTo Trata_Erro

        Dim Ctr As Short
        Dim objRs As DAORecordset, objRs2 As DAORecordset

        ' Lets pending window messages run before the active control is read and forms start
        ' closing.
        VB6Methods.DoEvents6()
        Dim objControleAtivo As Object = Screen6.ActiveControl
        ' A fixed help context is given to the user-groups menu so that supLePermissoesFuncao
        ' reads that function's permissions.
        mnuGruposUsuarios.HelpContextID = 990020000

        Call supLePermissoesFuncao(mnuGruposUsuarios)

        ' If any open form refuses to close, the switch is abandoned and the current user stays
        ' logged in.
        If Not supFechaTodosForms("") Then
            Exit Sub
        End If

        ' On platform 1 the connection held in glbUsuarioXXX is closed before the new login.
        If glbPlataforma = 1 Then
            glbUsuarioXXX.Close()
        End If

        On Error Resume Next
        On Error GoTo Trata_Erro

        If Not supUsuarioDisponivel() Then
            Exit Sub
        End If

        ' Every menu item on the form is enabled again, undoing any disabling done for the
        ' previous user, before the password dialog runs.
        For Ctr = 0 To Me.Controls6.Count - 1
            If TypeOf Me.Controls6(Ctr) Is VB6Menu Then
                Me.Controls6(Ctr).Enabled = True
            End If
        Next Ctr

        ' Cleared before the modal dialog; it stays 0 when no password was entered, and that value
        ' is what the check below detects.
        glbInformouSenha = 0

        Call modSUFORMS.frmSenha.Show(vbModal)

        VB6Methods.DoEvents6()

        ' Without a valid password the application ends completely rather than returning to a
        ' session with no user.
        If glbInformouSenha = 0 Then
            VB6Methods.ApplicationExit6()
            End
        End If

        ' Loads the user row for the code now in glbCdUsuario. The number is concatenated directly
        ' into the SQL text.
        glbSQL = "SELECT * from PessoaUsuario "
        glbSQL &= " WHERE cdUsuario = " & CStr(glbCdUsuario)

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, objRs2) Then
            Exit Sub
        End If

        ' Only when the user row exists is the linked person's agenda customization read. A value
        ' of "S" in inagendainicio opens the commitments form at login.
        If Not objRs2.EOF Then
            glbSQL = "SELECT * from AgendaCustomizacao "
            glbSQL &= " WHERE cdPessoa = " & objRs2("cdPessoa").Value

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, objRs) Then
                Exit Sub
            End If

            If Not objRs.EOF Then
                If objRs("inagendainicio").Value = "S" Then
                    frmConsCompromissos.Show(vbNormal)
                End If
            End If

            objRs.Close()
        End If

        ' objRs2 is closed whether or not a user row was found.
        objRs2.Close()

        ' Loads the IntegracaoAR parameter group into its DTO and writes the server address from
        ' it into the configuration file before the CDA check.
        Dim objParametroSistemaControlador As New Global.IXRORA.Controlador.ParametroSistemaControlador()
        Dim parametros = objParametroSistemaControlador.Carregar(Of Global.IXRORA.Controlador.DTOParametroSistemaIntegracaoAR)(Global.IXRORA.Dominio.ParametroSistemaGrupo.IntegracaoAR)
        AtualizaArquivoDeConfiguracao(parametros.EnderecoServidor)

        ' Runs last, after the new user's settings and configuration file are in place.
        VerificaCDAParaAtualizar()

        Exit Sub
Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1

                Resume

            Case 2

                Call supLimpaForm(Me)

        End Select

    End Sub

    ''' <summary>
    ''' Runs the CDA update check and sorts its failures by source. An exception whose Source
    ''' contains "conexaoServidorAR" is shown as an information message. Any other error is shown as
    ''' critical, with Err's exception message and the text for its error number.
    ''' </summary>
    Private Sub VerificaCDAParaAtualizar()

        Try
            subVerificaAtualizacaoCDA(True)
        Catch ex As Exception

            If ex.Source.Contains("conexaoServidorAR") Then
                supSMsgBox(ex.Message, MsgBoxStyle.Information)
            Else
                VB6Methods.MsgBox6("Erro: " & Err.GetException().Message & " - " & ErrorToString(Err.Number), MsgBoxStyle.Critical, "Mensagem")
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Authorizes and logs, then hands the report preview to clsImpressao. Permissions are not read
    ''' and no help context is set.
    ''' </summary>
    Private Sub mnuVisualizacaoRelatorio_Click() Handles mnuVisualizacaoRelatorio.Click
        Dim objImpressao As New clsImpressao

        Try

            If Not supVerificaAutorizacao(mnuVisualizacaoRelatorio, "") Then
                Exit Sub
            End If

            Call supLog(mnuVisualizacaoRelatorio, "")

            Call objImpressao.ApresentaVisualizacaoRelatorio()

            objImpressao = Nothing

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

        End Try

    End Sub

    ''' <summary>
    ''' Shown with Show() and no vbNormal argument. glbContextIDFuncao is left unchanged here.
    ''' </summary>
    Private Sub mnuVisualizacaoRelatorioXLS_Click() Handles mnuVisualizacaoRelatorioXLS.Click
        On Error GoTo Trata_Erro

        If Not supVerificaAutorizacao(mnuVisualizacaoRelatorioXLS, "") Then
            Exit Sub
        End If

        Call supLePermissoesFuncao(mnuVisualizacaoRelatorioXLS)

        Call supLog(mnuVisualizacaoRelatorioXLS, "")

        Call modSUFORMS.frmVisualizacaoRelatorioXLS.Show()

        Exit Sub
Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1

                Resume

            Case 2

                Call supLimpaForm(Me)

        End Select
    End Sub

    ''' <summary>
    ''' Runs the CDA conversion directly with the shared progress control. There is no authorization
    ''' check or log entry, and failures only show the exception message.
    ''' </summary>
    Private Sub nmuConversaoCDA_Click() Handles nmuConversaoCDA.Click

        Try
            CertidaoDividaAtivaControlador.ConverteCertidaoDividaAtiva(ControleProgresso)

        Catch ex As Exception
            supMsgBox(ex.Message, MsgBoxStyle.Critical, "")
        End Try

    End Sub

    ''' <summary>
    ''' Same sequence, opening the accessory tables import form.
    ''' </summary>
    Private Sub mnuIntegImpLocalizacao_Click() Handles mnuIntegImpLocalizacao.Click
        On Error GoTo Trata_Erro

        If Not supVerificaAutorizacao(mnuIntegImpLocalizacao, "") Then
            Exit Sub
        End If
        glbContextIDFuncao = mnuIntegImpLocalizacao.HelpContextID

        Call supLePermissoesFuncao(mnuIntegImpLocalizacao)

        Call supLog(mnuIntegImpLocalizacao, "")

        Call frmImportaTabelasAcessorias.Show(vbNormal)

        Exit Sub
Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1

                Resume

            Case 2

                Call supLimpaForm(Me)

        End Select
    End Sub

    ''' <summary>
    ''' Runs the process conversion with the shared progress control.
    ''' </summary>
    Private Sub nmuConversaoPeticao_Click() Handles nmuConversaoPeticao.Click

        Try
            ProcessoControlador.ConverterProcesso(ControleProgresso)

        Catch ex As Exception
            ' The progress display is hidden before the error message appears.
            ControleProgresso.Ocultar()
            supMsgBox(ex.Message, MsgBoxStyle.Critical, "")
        Finally
            ' Finally closes the progress control whether the conversion succeeded or failed.
            ControleProgresso.Fechar()
        End Try

    End Sub

    ''' <summary>
    ''' Same steps as the template handler, but errors go to a Catch that shows the translated Err
    ''' message instead of retrying or clearing the form.
    ''' </summary>
    Private Sub mnuRelPrecatorios_Click() Handles mnuRelPrecatorios.Click

        Try
            If Not supVerificaAutorizacao(mnuRelPrecatorios, "") Then
                Exit Sub
            End If

            glbContextIDFuncao = mnuRelPrecatorios.HelpContextID

            Call supLePermissoesFuncao(mnuRelPrecatorios)

            Call supLog(mnuRelPrecatorios, "")

            Call frmRelPrecatorios.Show(vbNormal)


        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

End Class
