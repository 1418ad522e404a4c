' Wires the main MDI window's menu items and toolbar buttons to the screens they open. Most menu
' handlers follow one order: check authorization with supVerificaAutorizacao, store the menu's
' HelpContextID in glbContextIDFuncao, read the function's permissions, log the access, and show
' the screen modeless. The Nível de Sigilo and SAJ handlers first check integration parameters
' through ParametroSAJBLL. Toolbar events arrive as a caption string, which
' sbbButtonBar_OutrosEventos routes to cmd* handlers that call the matching mnu* handler. The two
' controllers and the progress control are created on first read.
Imports LannoLia

Partial Friend Class mdiPrincipal
    Inherits PrilaLio.SUMdiForm

#Region " Declarações Privadas "

#End Region

#Region " Controladores "


    ''' <summary>
    ''' Creates a CertidaoDividaAtivaControlador on first read and returns the same instance
    ''' afterwards. The setter can substitute any ICertidaoDividaAtivaControlador. Assigning Nothing
    ''' makes the next read build a new default instance.
    ''' </summary>
    Private Property CertidaoDividaAtivaControlador As Global.IXRORA.Controlador.ICertidaoDividaAtivaControlador
        Get
            If _certidaoDividaAtivaControlador Is Nothing Then
                _certidaoDividaAtivaControlador = New Global.IXRORA.Controlador.CertidaoDividaAtivaControlador
            End If
            Return _certidaoDividaAtivaControlador
        End Get
        Set(ByVal value As Global.IXRORA.Controlador.ICertidaoDividaAtivaControlador)
            _certidaoDividaAtivaControlador = value
        End Set
    End Property

    ''' <summary>
    ''' Works like CertidaoDividaAtivaControlador: created on first read, cached, and replaceable
    ''' through the setter. Assigning Nothing causes a new ProcessoControlador to be built on the
    ''' next read.
    ''' </summary>
    Private Property ProcessoControlador As Global.IXRORA.Controlador.IProcessoControlador
        Get
            If _processoControlador Is Nothing Then
                _processoControlador = New Global.IXRORA.Controlador.ProcessoControlador
            End If
            Return _processoControlador
        End Get
        Set(ByVal value As Global.IXRORA.Controlador.IProcessoControlador)
            _processoControlador = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' On first read, the getter builds the progress control and adds it to this form's Controls,
    ''' so it joins the form only when first used. An instance assigned through the setter is stored
    ''' as is; this property does not add it to Controls.
    ''' </summary>
    Private Property ControleProgresso As TORRAVO.Utils.ControleProgresso
        Get
            If _controleProgresso Is Nothing Then
                _controleProgresso = New TORRAVO.Utils.ControleProgresso
                Me.Controls.Add(_controleProgresso)
            End If
            Return _controleProgresso
        End Get
        Set(value As TORRAVO.Utils.ControleProgresso)
            _controleProgresso = value
        End Set
    End Property

#Region " Propriedades "

    ''' <summary>
    ''' WithEvents lets this form handle events raised by whichever clsSeguranca instance is
    ''' assigned to the field.
    ''' </summary>
    Private WithEvents glfInstanciaSeguranca As clsSeguranca

#End Region

    ''' <summary>
    ''' Opens the Nível de Sigilo screen, but only when TJE integration is configured. That check
    ''' runs before authorization, so a user without integration is never asked for authorization or
    ''' logged.
    ''' </summary>
    Private Sub mnuArqTabNivelSigilo_Click() Handles mnuArqTabNivelSigilo.Click
        On Error GoTo Err_mnuTabela_MotivoArquiva_Click

        Dim objParametroSAJBLL As ParametroSAJBLL = New ParametroSAJBLL
        Dim lbParametroNaoConfigurado As Boolean

        ' funPossuiIntegracaoTJE returns False when there is no TJE integration. Its ByRef flag
        ' separates a failed parameter check from a plain absence of configuration. False with the
        ' flag True gives a critical message and Ctrl+F4. False with the flag False gives only an
        ' exclamation message. True continues to the authorization step.
        If objParametroSAJBLL.funPossuiIntegracaoTJE(lbParametroNaoConfigurado) = False Then
            If lbParametroNaoConfigurado Then
                supSMsgBox("Ocorreu um problema ao verificar a parametrização de integração.", vbCritical)
                ' Ctrl+F4 is the standard MDI keystroke for closing the active child window. It is
                ' queued without waiting (False) after the message box returns.
                SendKeys("^{F4}", False)
            Else
                supSMsgBox("É necessário que seja configurada a integração com o TJE para que a funcionalidade Nível de Sigilo seja acessada.", vbExclamation)
            End If

            objParametroSAJBLL = Nothing
            Exit Sub
        Else
            objParametroSAJBLL = Nothing
        End If

        ' From here on, errors skip to the next statement instead of reaching the label below. A
        ' failure in authorization, logging or Show therefore produces no message and no retry
        ' prompt.
        On Error Resume Next
        If supVerificaAutorizacao(mnuArqTabNivelSigilo, "") = False Then
            Exit Sub
        End If

        ' The global is set before permissions are read and the access is logged, so it holds this
        ' menu's HelpContextID while those calls run.
        glbContextIDFuncao = mnuArqTabNivelSigilo.HelpContextID
        Call supLePermissoesFuncao(mnuArqTabNivelSigilo)
        Call supLog(mnuArqTabNivelSigilo, "")

        ' vbModeless returns at once and leaves the screen open beside the main window. The
        ' Nothing owner means no owner form is set.
        frmNivelSigilo.Show(vbModeless, Nothing)

        Exit Sub

' Shared error path: the mouse pointer is reset because a failure can leave a busy cursor. When
' supVerificaErro returns 1, Resume re-runs the statement that failed. When it returns 2, the form
' is cleared with supLimpaForm. Any other value just ends the handler.
Err_mnuTabela_MotivoArquiva_Click:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Uses Try/Catch instead of On Error. The Catch still reads Err, which VB sets when an
    ''' exception is caught, and shows the translated text as a critical message.
    ''' </summary>
    Private Sub mnuAutTemporaria_Click() Handles mnuAutTemporaria.Click
        Dim objAbertura As New clsAbertura

        Try
            If supVerificaAutorizacao(mnuAutTemporaria, "") = False Then
                Exit Sub
            End If
            Call supLePermissoesFuncao(mnuAutTemporaria)
            Call supLog(mnuAutTemporaria, "")
            ' The screen is opened indirectly through clsAbertura, keyed by the enuJanelaSistema
            ' value, rather than by showing a form directly.
            Call objAbertura.AbreForm(enuJanelaSistema.mnuAutorizacaoTemporaria)
            objAbertura = Nothing
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the database connection window. The main ODBC database is registered under the key
    ''' "PC" before user permissions are applied and before the window is shown, so the window opens
    ''' with that connection already listed.
    ''' </summary>
    Private Sub mnuConexaoServidorDados_Click() Handles mnuConexaoServidorDados.Click
        Dim objConexao As New clsConexoes
        Try
            If supVerificaAutorizacao(mnuConexaoServidorDados, "") = False Then
                Exit Sub
            End If
            Call supLePermissoesFuncao(mnuConexaoServidorDados)
            Call supLog(mnuConexaoServidorDados, "")
            Call objConexao.AdicionaConexao("PC", glbDataBaseODBC)
            ' The fixed code string is passed as given. Changing it changes which permission set
            ' clsConexoes applies.
            Call objConexao.AplicaPermissoesUsuario("09876017363")
            Call objConexao.MostraJanela(Nothing)
            objConexao = Nothing
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Standard menu sequence for the integration-error query screen: authorize, set help context,
    ''' read permissions, log, then show modeless.
    ''' </summary>
    Private Sub mnuConsultaErrosIntegracao_Click() Handles mnuConsultaErrosIntegracao.Click
        On Error GoTo Err_mnuConsultaErrosIntegracao_Click

        If supVerificaAutorizacao(mnuConsultaErrosIntegracao, "") = False Then
            Exit Sub
        End If

        glbContextIDFuncao = mnuConsultaErrosIntegracao.HelpContextID
        Call supLePermissoesFuncao(mnuConsultaErrosIntegracao)
        Call supLog(mnuConsultaErrosIntegracao, "")

        frmErroIntegraSAJ.Show(vbModeless, Nothing)

        Exit Sub

Err_mnuConsultaErrosIntegracao_Click:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Same authorize, permissions, log and show sequence, here for the process distribution
    ''' screen.
    ''' </summary>
    Private Sub mnuDistribProcessos_Click() Handles mnuDistribProcessos.Click
        On Error GoTo Err_mnuDistribProcessos_Click

        If supVerificaAutorizacao(mnuDistribProcessos, "") = False Then
            Exit Sub
        End If

        glbContextIDFuncao = mnuDistribProcessos.HelpContextID
        Call supLePermissoesFuncao(mnuDistribProcessos)
        Call supLog(mnuDistribProcessos, "")

        frmDistribuicaoProcessos.Show(vbModeless, Nothing)

        Exit Sub

Err_mnuDistribProcessos_Click:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Same sequence, opening the screen that generates court costs and fees.
    ''' </summary>
    Private Sub mnuGeraCustaTaxaTJ_Click() Handles mnuGeraCustaTaxaTJ.Click
        On Error GoTo Err_mnuGeraCustaTaxaTJ_Click

        If supVerificaAutorizacao(mnuGeraCustaTaxaTJ, "") = False Then
            Exit Sub
        End If

        glbContextIDFuncao = mnuGeraCustaTaxaTJ.HelpContextID
        Call supLePermissoesFuncao(mnuGeraCustaTaxaTJ)
        Call supLog(mnuGeraCustaTaxaTJ, "")

        frmGeraCustasTaxasTJ.Show(vbModeless, Nothing)

        Exit Sub

Err_mnuGeraCustaTaxaTJ_Click:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Access is allowed when either integration exists. SAJ is checked first, and TJE is consulted
    ''' only when SAJ is absent. Example: SAJ False and TJE True continue to authorization. SAJ
    ''' False and TJE False stop with a message.
    ''' </summary>
    Private Sub mnuIntegraProcessosSAJ_Click() Handles mnuIntegraProcessosSAJ.Click
        On Error GoTo Err_mnuIntegraProcessosSAJ_Click

        If funPossuiIntegracaoSAJ() = False Then

            ' Declared inside the If, so ParametroSAJBLL is created only when SAJ integration is
            ' missing.
            Dim objParametroSAJBLL As ParametroSAJBLL = New ParametroSAJBLL
            Dim lbParametroNaoConfigurado As Boolean

            If objParametroSAJBLL.funPossuiIntegracaoTJE(lbParametroNaoConfigurado) = False Then
                If lbParametroNaoConfigurado Then
                    supSMsgBox("Ocorreu um problema ao verificar a parametrização de integração.", vbCritical)
                    SendKeys("^{F4}", False)
                Else
                    supSMsgBox("Sistema não está configurado para realizar integração com SAJ.", vbInformation)
                End If

                Exit Sub
            End If

            objParametroSAJBLL = Nothing

        End If

        ' As in the Nível de Sigilo handler, errors after the integration check are skipped rather
        ' than sent to the label.
        On Error Resume Next
        If supVerificaAutorizacao(mnuIntegraProcessosSAJ, "") = False Then
            Exit Sub
        End If

        glbContextIDFuncao = mnuIntegraProcessosSAJ.HelpContextID
        Call supLePermissoesFuncao(mnuIntegraProcessosSAJ)
        Call supLog(mnuIntegraProcessosSAJ, "")

        frmIntegraProcSAJ.Show(vbModeless, Nothing)

        Exit Sub

Err_mnuIntegraProcessosSAJ_Click:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' VB names are case-insensitive, so the differing capitals between the method and its Handles
    ''' target do not matter.
    ''' </summary>
    Private Sub mnuJUntadaProcessos_Click() Handles mnuJuntadaProcessos.Click
        On Error GoTo Err_mnuJUntadaProcessos_Click

        If supVerificaAutorizacao(mnuJuntadaProcessos, "") = False Then
            Exit Sub
        End If

        glbContextIDFuncao = mnuJuntadaProcessos.HelpContextID
        Call supLePermissoesFuncao(mnuJuntadaProcessos)
        Call supLog(mnuJuntadaProcessos, "")

        frmJuntadaProcessos.Show(vbModeless, Nothing)

        Exit Sub

Err_mnuJUntadaProcessos_Click:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Same authorization and logging sequence, opening the judgment maintenance screen.
    ''' </summary>
    Private Sub mnuManJulgamento_Click() Handles mnuManJulgamento.Click
        On Error GoTo Err_mnuManJulgamento_Click

        If supVerificaAutorizacao(mnuManJulgamento, "") = False Then
            Exit Sub
        End If

        glbContextIDFuncao = mnuManJulgamento.HelpContextID
        Call supLePermissoesFuncao(mnuManJulgamento)
        Call supLog(mnuManJulgamento, "")

        frmJulgamento.Show(vbModeless, Nothing)

        Exit Sub

Err_mnuManJulgamento_Click:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only when called with an index. The access is logged
    ''' before branching, and no authorization check is made. Index 0 adds a program. Indexes 1
    ''' through 10 run the program at that index, for example 3 runs ExecutaProgramaExterno(3).
    ''' Anything above 10, for example 11, shows the extended list.
    ''' </summary>
    Private Sub mnuProgramaExterno_Click(ByRef Index As Short)
        Dim objProgramaExterno As New clsProgramaExterno

        Try
            Call supLog(mnuProgramaExterno(Index), "")
            If Index = 0 Then
                Call objProgramaExterno.AdicionaProgramaExterno()
            ElseIf Index <= 10 Then
                Call objProgramaExterno.ExecutaProgramaExterno(Index)
            Else
                Call objProgramaExterno.ApresentaMaisProgramasExternos()
            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Same sequence, opening the report of procedural steps.
    ''' </summary>
    Private Sub mnuRelAndamProcessuais_Click() Handles mnuRelAndamProcessuais.Click
        On Error GoTo Err_mnuRelAndamProcessuais_Click

        If supVerificaAutorizacao(mnuRelAndamProcessuais, "") = False Then
            Exit Sub
        End If

        glbContextIDFuncao = mnuRelAndamProcessuais.HelpContextID
        Call supLePermissoesFuncao(mnuRelAndamProcessuais)
        Call supLog(mnuRelAndamProcessuais, "")

        frmRelAndamentosProcessuais.Show(vbModeless, Nothing)

        Exit Sub

Err_mnuRelAndamProcessuais_Click:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' The report object is created only after authorization succeeds, because its declaration
    ''' follows the check inside the Try. Unlike the other Try handlers, failures here show as an
    ''' exclamation rather than a critical message.
    ''' </summary>
    Private Sub mnuRelatoriosCustomizados_Click() Handles mnuRelatoriosCustomizados.Click
        Try
            If supVerificaAutorizacao(mnuRelatoriosCustomizados, "") = False Then
                Exit Sub
            End If
            Call supLePermissoesFuncao(mnuRelatoriosCustomizados)
            Call supLog(mnuRelatoriosCustomizados, "")
            Dim objRelatorioPersonalizado As New clsRelatorioPersonalizado

            ' Receives the Connect string of glbDataBaseODBC under the key "PC", not the database
            ' object itself as in the connection window handler.
            objRelatorioPersonalizado.DefinirConexaoPrincipal("PC", glbDataBaseODBC.Connect)
            objRelatorioPersonalizado.AplicaPermissoesUsuario("09876030040", "")
            objRelatorioPersonalizado.MostraJanela()
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbExclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Same sequence, opening the person substitution screen.
    ''' </summary>
    Private Sub mnuSubstituicaoPessoas_Click() Handles mnuSubstituicaoPessoas.Click
        On Error GoTo Err_mnuSubstituicaoPessoas_Click

        If supVerificaAutorizacao(mnuSubstituicaoPessoas, "") = False Then
            Exit Sub
        End If

        glbContextIDFuncao = mnuSubstituicaoPessoas.HelpContextID
        Call supLePermissoesFuncao(mnuSubstituicaoPessoas)
        Call supLog(mnuSubstituicaoPessoas, "")

        frmSubstituicaoPessoas.Show(vbModeless, Nothing)

        Exit Sub

Err_mnuSubstituicaoPessoas_Click:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Same sequence, opening the appointment type table.
    ''' </summary>
    Private Sub mnuTipoCompromisso_Click() Handles mnuTipoCompromisso.Click
        On Error GoTo Err_mnuTipoCompromisso_Click

        If supVerificaAutorizacao(mnuTipoCompromisso, "") = False Then
            Exit Sub
        End If

        glbContextIDFuncao = mnuTipoCompromisso.HelpContextID
        Call supLePermissoesFuncao(mnuTipoCompromisso)
        Call supLog(mnuTipoCompromisso, "")

        frmTipoCompromisso.Show(vbModeless, Nothing)

        Exit Sub

Err_mnuTipoCompromisso_Click:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Same sequence, opening the folder prefix type table.
    ''' </summary>
    Private Sub mnuTipoPrefixoPasta_Click() Handles mnuTipoPrefixoPasta.Click
        On Error GoTo Err_mnuTipoPrefixoPasta_Click

        If supVerificaAutorizacao(mnuTipoPrefixoPasta, "") = False Then
            Exit Sub
        End If

        glbContextIDFuncao = mnuTipoPrefixoPasta.HelpContextID
        Call supLePermissoesFuncao(mnuTipoPrefixoPasta)
        Call supLog(mnuTipoPrefixoPasta, "")

        frmTipoPrefixoPasta.Show(vbModeless, Nothing)

        Exit Sub

Err_mnuTipoPrefixoPasta_Click:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Same sequence, opening the table of intermediate petition types.
    ''' </summary>
    Private Sub mnuTpDiversaPetIntermediaria_Click() Handles mnuTpDiversaPetIntermediaria.Click
        On Error GoTo Err_mnuTpDiversaPetIntermediaria_Click

        If supVerificaAutorizacao(mnuTpDiversaPetIntermediaria, "") = False Then
            Exit Sub
        End If

        glbContextIDFuncao = mnuTpDiversaPetIntermediaria.HelpContextID
        Call supLePermissoesFuncao(mnuTpDiversaPetIntermediaria)
        Call supLog(mnuTpDiversaPetIntermediaria, "")

        frmTpDiversaPetIntermediaria.Show(vbModeless, Nothing)

        Exit Sub

Err_mnuTpDiversaPetIntermediaria_Click:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select

    End Sub

#Region " Barra de Botões "

    ''' <summary>
    ''' Routes toolbar events by exact caption text. A caption that matches no Case is ignored
    ''' silently, so renaming a toolbar button breaks its routing until the matching Case is
    ''' updated. Each target handler runs its own error handling, and the Catch only sees errors
    ''' that escape from it.
    ''' </summary>
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos

        Try
            Select Case parEvento
                Case "GOVBR AR - Módulo Consulta"
                    mnuConArrecadacao_Click()
                Case "Visualização de Planilhas"
                    cmdVisualizacaoExcel_Click()
                Case "Consulta de Certidão de Dívida Ativa"
                    cmdConsultaCDA_Click()
                Case "Consulta de Processos"
                    cmdConProcesso_Click()
                Case "Agenda"
                    cmdCadAgenda_Click()
                Case "Pessoa"
                    cmdCadPessoa_Click()
                Case "Anexação de Documentos"
                    cmdAnexDocumento_Click()
                Case "Custas do Processo"
                    cmdCusProcesso_Click()
                Case "Andamento do Processo"
                    cmdAndProcesso_Click()
                Case "Processo"
                    cmdCadProcesso_Click()
                Case "Sobre"
                    cmdSobre_Click()
                Case "Cópia de Segurança"
                    cmdBackup_Click()
                Case "Visualização de Relatórios"
                    cmdVisualizacao_Click()
                Case "Troca de Usuário"
                    cmdTrocaUsuario_Click()
            End Select

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Toolbar wrapper for the CDA query. Any error that escapes mnuConsultaCDA_Click reaches this
    ''' handler's own label.
    ''' </summary>
    Private Sub cmdConsultaCDA_Click()
        On Error GoTo Err_cmdConsultaCDA_Click

        mnuConsultaCDA_Click()

        Exit Sub

Err_cmdConsultaCDA_Click:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Has no Handles clause. On a left-button press, it sets Value to True on the active control
    ''' through late binding. If the active control has no Value member, the call raises a runtime
    ''' error that goes to the label below.
    ''' </summary>
    Private Sub cmdAjuda_MouseDown(Button As Short, Shift As Short, x As Single, Y As Single)
        On Error GoTo Err_cmdAjuda_MouseDown

        If Button = vbLeftButton Then
            CObj(ActiveControl).Value = True
        End If

        Exit Sub

Err_cmdAjuda_MouseDown:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Toolbar wrapper that runs the same path as the process-steps menu item.
    ''' </summary>
    Private Sub cmdAndProcesso_Click()
        On Error GoTo Err_cmdAndProcesso_Click

        mnuManAndamento_Click()

        Exit Sub

Err_cmdAndProcesso_Click:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Toolbar wrapper for the document attachment menu item.
    ''' </summary>
    Private Sub cmdAnexDocumento_Click()
        On Error GoTo Err_cmdAnexDocumento_Click

        mnuManAnexaDocumentos_Click()

        Exit Sub

Err_cmdAnexDocumento_Click:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Triggers the backup by simulating keystrokes: Alt+S followed by the rest of the string, sent
    ''' without waiting. The result depends on the menu's access keys, so changing menu captions or
    ''' mnemonics changes what this button does.
    ''' </summary>
    Private Sub cmdBackup_Click()
        On Error GoTo Err_cmdBackup_Click

        SendKeys("%{S} {C} {S}", False)

        Exit Sub

Err_cmdBackup_Click:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Toolbar wrapper for the agenda maintenance menu item.
    ''' </summary>
    Private Sub cmdCadAgenda_Click()
        On Error GoTo Err_cmdCadAgenda_Click

        mnuManAgenda_Click()

        Exit Sub

Err_cmdCadAgenda_Click:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Toolbar wrapper for the person maintenance menu item.
    ''' </summary>
    Private Sub cmdCadPessoa_Click()
        On Error GoTo Err_cmdCadPessoa_Click

        mnuManPessoas_Click()

        Exit Sub

Err_cmdCadPessoa_Click:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Toolbar wrapper for the process maintenance menu item.
    ''' </summary>
    Private Sub cmdCadProcesso_Click()
        On Error GoTo Err_cmdCadProcesso_Click

        mnuManProcessos_Click()
        Exit Sub

Err_cmdCadProcesso_Click:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Toolbar wrapper for the process query menu item.
    ''' </summary>
    Private Sub cmdConProcesso_Click()
        On Error GoTo Err_cmdConProcesso_Click

        mnuConProcesso_Click()
        Exit Sub

Err_cmdConProcesso_Click:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call supLimpaForm(Me)
        End Select
    End Sub

#End Region

End Class
