' Menu click handlers of the main MDI form that open the system's screens. Most handlers follow
' the same sequence. supVerificaAutorizacao gates the action and ends the handler when it returns
' False. The menu's HelpContextID is stored in glbContextIDFuncao, supLePermissoesFuncao loads the
' function's permissions, supLog records the use, and the target form is shown. Errors jump to an
' Erro block where supVerificaErro chooses between retrying the failing statement and clearing
' this form. Two handlers do more: one launches an external query program with the current user's
' name and password, and one compares the Parametros table before and after reconfiguring the
' license.
Imports VB = Microsoft.VisualBasic
Imports PrilaLio.SUMdiForm
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUITENS
Imports LannoLia.modSUSQL
Imports LannoLia.modSUFORMS
Imports LannoLia
Imports VBLibrary.VB6Methods
Imports VisualBasic6_Support

Partial Class mdiPrincipal
    Inherits PrilaLio.SUMdiForm

    ''' <summary>
    ''' Because On Error Resume Next follows the authorization check, only errors raised by the
    ''' check itself reach Erro. Later failures in permission loading, logging or showing the form
    ''' are skipped and execution continues.
    ''' </summary>
    Private Sub mnuAtualizaMovArqAR_Click() Handles mnuAtualizaMovArqAR.Click

        On Error GoTo Erro

        If Not supVerificaAutorizacao(mnuAtualizaMovArqAR, "") Then Exit Sub
        On Error Resume Next

        ' glbContextIDFuncao is global, so it holds the help context of whichever function was
        ' opened last.
        glbContextIDFuncao = mnuAtualizaMovArqAR.HelpContextID
        supLePermissoesFuncao(mnuAtualizaMovArqAR)

        Call supLog(mnuAtualizaMovArqAR, "")

        frmAtualizaEntradaAR.Show(vbModeless, Nothing)

        Exit Sub

' The mouse pointer is reset in case a wait cursor was left on. A result of 1 from supVerificaErro
' resumes at the statement that failed, 2 calls supLimpaForm on this MDI form, and any other value
' falls through and ends the handler.
Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Finds the folder of CONSULTA.EXE through ARCETIL.INI, asking the user for it the first time.
    ''' It then reads the logged user's name and password and starts that program with them as
    ''' arguments.
    ''' </summary>
    Private Sub mnuConArrecadacao_Click() Handles mnuConArrecadacao.Click
        Dim arquivo As String
        Dim arquivoIni As String
        Dim IniPath As String
        Dim Retorno As Short
        Dim reg As VBLibrary.DAORecordset

        On Error GoTo Erro

        If Not supVerificaAutorizacao(mnuConArrecadacao, "") Then Exit Sub

        ' Dir6 with a bare file name looks in the current directory. Finding CONSULTA.EXE there
        ' stops the handler with a message asking that it and ARCETIL.INI be removed from the
        ' working folder.
        arquivo = Dir6("CONSULTA.EXE", FileAttribute.Normal)
        arquivoIni = ""
        IniPath = ""
        If arquivo <> "" Then
            ' arquivoIni is first used as a message buffer. Later it holds the INI file name and
            ' then the INI value.
            arquivoIni = "Acesso negado!" & vbLf & vbCr & vbLf & vbCr
            arquivoIni = arquivoIni & "É necessário eliminar os arquivos CONSULTA.EXE e ARCETIL.INI da pasta de trabalho deste sistema e, posteriormente, selecionar o programa CONSULTA.EXE a partir da pasta de trabalho do próprio sistema GOVBR AR (Administração de Receitas)." & vbLf & vbCr & vbLf & vbCr
            arquivoIni = arquivoIni & "Consulte o administrador do sistema ou um assistente técnico da Jalbenia."
            Call supSMsgBox(arquivoIni, vbExclamation + vbOKOnly)
            Exit Sub
        End If

        arquivoIni = Dir6("ARCETIL.INI", FileAttribute.Normal)

        ' With no INI present, the folder is asked for once and saved, so later calls take the
        ' Else branch and read it back.
        If arquivoIni = "" Then
            Load6(modSUFORMS.frmCaminhoArquivo)

            modSUFORMS.frmCaminhoArquivo.filArquivo.Pattern = "CONSULTA.EXE"
            modSUFORMS.frmCaminhoArquivo.Caption = "Localização do arquivo CONSULTA.EXE"
            ' The file list and its label are disabled because only a folder is wanted. The file
            ' name is fixed to CONSULTA.EXE.
            modSUFORMS.frmCaminhoArquivo.lblArquivo.Enabled = False
            modSUFORMS.frmCaminhoArquivo.filArquivo.Enabled = False
            modSUFORMS.frmCaminhoArquivo.lblNmArquivo.Caption = "CONSULTA.EXE"

            modSUFORMS.frmCaminhoArquivo.Show(vbModal, Nothing)

            ' OK is recognised by cmdOk being the dialog's active control after the modal Show
            ' returns. Otherwise nothing is written and IniPath stays empty, so the command built
            ' later starts with \CONSULTA.EXE.
            If modSUFORMS.frmCaminhoArquivo.ActiveControl Is modSUFORMS.frmCaminhoArquivo.cmdOk Then
                IniPath = Trim(modSUFORMS.frmCaminhoArquivo.dirDiretorio.Path)
                ' The INI path adds a backslash only when App6.Path lacks one: C:\App gives
                ' C:\App\ARCETIL.INI, while C:\ gives C:\ARCETIL.INI. The folder goes to key PATH
                ' in section EXECUTAVEL.
                Retorno = WritePrivateProfileString("EXECUTAVEL", "PATH", IniPath, App6.Path & If(VB.Right(App6.Path, 1) = "\", "", "\") & "ARCETIL.INI")
            End If

            Unload6(modSUFORMS.frmCaminhoArquivo)
        Else
            ' A 128-space buffer receives the value, and the return is the number of characters
            ' copied. Left keeps just that part: a 10-character folder gives Retorno 10 and the
            ' padding is dropped. A missing key yields the empty default and Retorno 0.
            arquivoIni = Space(128)
            Retorno = GetPrivateProfileString("EXECUTAVEL", "PATH", "", arquivoIni, 128, App6.Path & "\ARCETIL.INI")
            IniPath = VB.Left(arquivoIni, Retorno)
        End If

        ' The row is chosen by glbCdUsuario, the code of the logged user.
        modRotinas.glbSQL = "Select nmUsuario, dsSenha from Usuario where cdUsuario = " & glbCdUsuario

        If Not supCreateRecordset(modRotinas.glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, reg) Then Exit Sub

        ' An empty result means the current user code has no row. The recordset is closed before
        ' leaving.
        If reg.EOF Then
            Call supSMsgBox("ERRO - Usuario Atual Não Encontrado", vbCritical)
            reg.Close()
            Exit Sub
        End If

        ' The command is the folder, then \CONSULTA.EXE, then name@password@. For folder C:\Cons,
        ' user U and password P it becomes C:\Cons\CONSULTA.EXE U@P@.
        Call supExecutaShell(IniPath & "\CONSULTA.EXE " & reg("nmUsuario").Value + "@" + reg("dsSenha").Value + "@", 0)

        reg.Close()

        Exit Sub

Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' The loop runs before authorization and checks every open form. When the commitments query
    ''' form is already open, it moves focus to its cmdAtualiza button and runs that button's click
    ''' routine, refreshing the data. The normal sequence then shows the form.
    ''' </summary>
    Private Sub mnuConCompromissos_Click() Handles mnuConCompromissos.Click
        Dim i As Short

        On Error GoTo Erro

        For i = 0 To Forms6.Count - 1
            If Forms6(i).Name = "frmConsCompromissos" Then
                Call supVoltaCampo(frmConsCompromissos.cmdAtualiza)
                frmConsCompromissos.cmdAtualiza_Click()
            End If
        Next i

        If Not supVerificaAutorizacao(mnuConCompromissos, "") Then Exit Sub
        On Error Resume Next

        glbContextIDFuncao = mnuConCompromissos.HelpContextID
        supLePermissoesFuncao(mnuConCompromissos)

        Call supLog(mnuConCompromissos, "")

        frmConsCompromissos.Show(vbModeless, Nothing)

        Exit Sub

Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    Private Sub mnuConProcesso_Click() Handles mnuConProcesso.Click

        On Error GoTo Erro

        If Not supVerificaAutorizacao(mnuConProcesso, "") Then Exit Sub
        On Error Resume Next

        glbContextIDFuncao = mnuConProcesso.HelpContextID
        supLePermissoesFuncao(mnuConProcesso)

        Call supLog(mnuConProcesso, "")

        frmConsultaProcessos.Show(vbModeless, Nothing)

        Exit Sub

Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' The report definition form is shown modally, and no HelpContextID is stored. Without Resume
    ''' Next, an error while showing it goes to Erro.
    ''' </summary>
    Private Sub mnuDefinicaoRelatorio_Click() Handles mnuDefinicaoRelatorio.Click

        On Error GoTo Erro

        If Not supVerificaAutorizacao(mnuDefinicaoRelatorio, "") Then Exit Sub

        supLePermissoesFuncao(mnuDefinicaoRelatorio)

        Call supLog(mnuDefinicaoRelatorio, "")

        modSUFORMS.frmDefinicaoRelatorio.Show(vbModal, Nothing)

        Exit Sub

Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    Private Sub mnuEquivalenciaFontes_Click() Handles mnuEquivalenciaFontes.Click

        On Error GoTo Erro

        If Not supVerificaAutorizacao(mnuEquivalenciaFontes, "") Then Exit Sub

        supLePermissoesFuncao(mnuEquivalenciaFontes)

        Call supLog(mnuEquivalenciaFontes, "")

        ' Errors raised while the modal equivalence form runs are ignored. Only authorization,
        ' permission loading and logging are covered by Erro.
        On Error Resume Next
        modSUFORMS.frmEquivalenciaFontes.Show(vbModal, Nothing)

        Exit Sub

Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Uses Try/Catch instead of On Error, and any exception shows the translated text from
    ''' supRetornaErroTraduzido. A False from MostraJanela ends the handler before the reference is
    ''' cleared.
    ''' </summary>
    Private Sub mnuEventos_Click() Handles mnuEventos.Click

        Dim objEventos As New LannoLia.clsEventos

        Try
            If Not supVerificaAutorizacao(mnuEventos, "") Then Exit Sub

            supLePermissoesFuncao(mnuEventos)

            Call supLog(mnuEventos, "")

            If Not objEventos.MostraJanela() Then Exit Sub

            objEventos = Nothing

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' Same sequence as the other modeless screens. After authorization, errors produce no message.
    ''' </summary>
    Private Sub mnuIntegAtualizaAndamento_Click() Handles mnuIntegAtualizaAndamento.Click

        On Error GoTo Erro

        If Not supVerificaAutorizacao(mnuIntegAtualizaAndamento, "") Then Exit Sub
        On Error Resume Next

        glbContextIDFuncao = mnuIntegAtualizaAndamento.HelpContextID
        supLePermissoesFuncao(mnuIntegAtualizaAndamento)

        Call supLog(mnuIntegAtualizaAndamento, "")

        frmAtualizaAndamentosTJ.Show(vbModeless, Nothing)

        Exit Sub

Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Opens frmAtualizaEntradaTJ with the standard sequence.
    ''' </summary>
    Private Sub mnuIntegAtualizaProcessos_Click() Handles mnuIntegAtualizaProcessos.Click

        On Error GoTo Erro

        If Not supVerificaAutorizacao(mnuIntegAtualizaProcessos, "") Then Exit Sub
        On Error Resume Next

        glbContextIDFuncao = mnuIntegAtualizaProcessos.HelpContextID
        supLePermissoesFuncao(mnuIntegAtualizaProcessos)

        Call supLog(mnuIntegAtualizaProcessos, "")

        frmAtualizaEntradaTJ.Show(vbModeless, Nothing)

        Exit Sub

Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Opens frmImprDoctosIniciais modelessly with the standard sequence.
    ''' </summary>
    Private Sub mnuIntegEmiteDoctos_Click() Handles mnuIntegEmiteDoctos.Click

        On Error GoTo Erro

        If Not supVerificaAutorizacao(mnuIntegEmiteDoctos, "") Then Exit Sub
        On Error Resume Next

        glbContextIDFuncao = mnuIntegEmiteDoctos.HelpContextID
        supLePermissoesFuncao(mnuIntegEmiteDoctos)

        Call supLog(mnuIntegEmiteDoctos, "")

        frmImprDoctosIniciais.Show(vbModeless, Nothing)

        Exit Sub

Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Opens frmGeraExecucaoFiscal modelessly with the standard sequence.
    ''' </summary>
    Private Sub mnuIntegGeraProcessos_Click() Handles mnuIntegGeraProcessos.Click

        On Error GoTo Erro

        If Not supVerificaAutorizacao(mnuIntegGeraProcessos, "") Then Exit Sub
        On Error Resume Next

        glbContextIDFuncao = mnuIntegGeraProcessos.HelpContextID
        supLePermissoesFuncao(mnuIntegGeraProcessos)

        Call supLog(mnuIntegGeraProcessos, "")

        frmGeraExecucaoFiscal.Show(vbModeless, Nothing)

        Exit Sub

Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' No error trapping here. An exception from authorization, permissions, logging or the form
    ''' propagates out of the Click event.
    ''' </summary>
    Private Sub mnuConsultaCDA_Click() Handles mnuConsultaCDA.Click

        If Not supVerificaAutorizacao(mnuConsultaCDA, "") Then Exit Sub

        glbContextIDFuncao = mnuConsultaCDA.HelpContextID
        supLePermissoesFuncao(mnuConsultaCDA)

        Call supLog(mnuConsultaCDA, "")

        frmConsultaCDA.Show(vbModeless, Nothing)
    End Sub

    ''' <summary>
    ''' Opens frmLiberaProcEnvio with the standard sequence.
    ''' </summary>
    Private Sub mnuIntegReenviaProcessosTJ_Click() Handles mnuIntegReenviaProcessosTJ.Click

        On Error GoTo Erro

        If Not supVerificaAutorizacao(mnuIntegReenviaProcessosTJ, "") Then Exit Sub
        On Error Resume Next

        glbContextIDFuncao = mnuIntegReenviaProcessosTJ.HelpContextID
        supLePermissoesFuncao(mnuIntegReenviaProcessosTJ)

        Call supLog(mnuIntegReenviaProcessosTJ, "")

        frmLiberaProcEnvio.Show(vbModeless, Nothing)

        Exit Sub

Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Reconfigures the license through clsSeguranca. It then warns that other workstations need a
    ''' restart when any license field in Parametros changed.
    ''' </summary>
    Private Sub mnuLicencaUso_Click() Handles mnuLicencaUso.Click
        Dim Reg As VBLibrary.DAORecordset
        Dim oReg As VBLibrary.DAORecordset

        ' Erro covers only the authorization check. From the next On Error onward, errors go to
        ' Erro1.
        On Error GoTo Erro

        If Not supVerificaAutorizacao(mnuLicencaUso, "") Then Exit Sub

        Dim objSeguranca As New LannoLia.clsSeguranca

        ' Erro1 shows the error number and its text, then exits without consulting supVerificaErro
        ' or retrying.
        On Error GoTo Erro1

        ' Parametros is opened as a snapshot before the license is changed, so Reg keeps the
        ' earlier values for the comparison below. If it cannot be opened, the handler ends before
        ' any change.
        If Not supCreateRecordset("Parametros", 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, Reg) Then Exit Sub

        supLePermissoesFuncao(mnuLicencaUso)

        Call supLog(mnuLicencaUso, "")

        objSeguranca.ConfiguraLicencaUsoChavePublica(False, Nothing)

        objSeguranca = Nothing

        ' A second snapshot, taken after configuration, reflects whatever was saved.
        If Not supCreateRecordset("Parametros", 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, oReg) Then Exit Sub

        ' A difference in any one of NmPrefeitura, NrSerie, NrUsuarios or DtExpiracao shows
        ' message M0301. No difference shows nothing.
        If Reg("NmPrefeitura").Value <> oReg("NmPrefeitura").Value Or
           Reg("NrSerie").Value <> oReg("NrSerie").Value Or
           Reg("NrUsuarios").Value <> oReg("NrUsuarios").Value Or
           Reg("DtExpiracao").Value <> oReg("DtExpiracao").Value Then

            Call supSMsgBox("M0301 - As alterações somente estarão disponíveis nas outras estações quando o Sistema for reinicializado em cada uma delas!", vbInformation)

        End If

        ' Both recordsets are closed only on this normal path.
        Reg.Close()
        oReg.Close()

        Exit Sub
Erro1:
        Call supSMsgBox("Erro: " & Str6(Err.Number) & " - " & ErrorToString(Err.Number), vbCritical)
        Exit Sub

Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Opens frmAgenda modelessly with the standard sequence.
    ''' </summary>
    Private Sub mnuManAgenda_Click() Handles mnuManAgenda.Click

        On Error GoTo Erro

        If Not supVerificaAutorizacao(mnuManAgenda, "") Then Exit Sub
        On Error Resume Next

        glbContextIDFuncao = mnuManAgenda.HelpContextID
        supLePermissoesFuncao(mnuManAgenda)

        Call supLog(mnuManAgenda, "")

        frmAgenda.Show(vbModeless, Nothing)

        Exit Sub

Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Opens frmAndamento modelessly with the standard sequence.
    ''' </summary>
    Private Sub mnuManAndamento_Click() Handles mnuManAndamento.Click

        On Error GoTo Erro

        If Not supVerificaAutorizacao(mnuManAndamento, "") Then Exit Sub
        On Error Resume Next

        glbContextIDFuncao = mnuManAndamento.HelpContextID
        supLePermissoesFuncao(mnuManAndamento)

        Call supLog(mnuManAndamento, "")

        frmAndamento.Show(vbModeless, Nothing)

        Exit Sub

Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Opens frmAnexaDocumentos modelessly with the standard sequence.
    ''' </summary>
    Private Sub mnuManAnexaDocumentos_Click() Handles mnuManAnexaDocumentos.Click

        On Error GoTo Erro

        If Not supVerificaAutorizacao(mnuManAnexaDocumentos, "") Then Exit Sub
        On Error Resume Next

        glbContextIDFuncao = mnuManAnexaDocumentos.HelpContextID
        supLePermissoesFuncao(mnuManAnexaDocumentos)

        Call supLog(mnuManAnexaDocumentos, "")

        frmAnexaDocumentos.Show(vbModeless, Nothing)

        Exit Sub

Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Opens frmCustasProcesso modelessly with the standard sequence.
    ''' </summary>
    Private Sub mnuManCustasProcesso_Click() Handles mnuManCustasProcesso.Click

        On Error GoTo Erro

        If Not supVerificaAutorizacao(mnuManCustasProcesso, "") Then Exit Sub
        On Error Resume Next

        glbContextIDFuncao = mnuManCustasProcesso.HelpContextID
        supLePermissoesFuncao(mnuManCustasProcesso)

        Call supLog(mnuManCustasProcesso, "")

        frmCustasProcesso.Show(vbModeless, Nothing)

        Exit Sub

Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Opens frmPessoa modelessly with the standard sequence.
    ''' </summary>
    Private Sub mnuManPessoas_Click() Handles mnuManPessoas.Click

        On Error GoTo Erro

        If Not supVerificaAutorizacao(mnuManPessoas, "") Then Exit Sub
        On Error Resume Next

        glbContextIDFuncao = mnuManPessoas.HelpContextID
        supLePermissoesFuncao(mnuManPessoas)

        Call supLog(mnuManPessoas, "")

        frmPessoa.Show(vbModeless, Nothing)

        Exit Sub

Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Opens frmProcesso modelessly. As in the other Resume Next handlers, a failure to show the
    ''' form after authorization passes is silent.
    ''' </summary>
    Private Sub mnuManProcessos_Click() Handles mnuManProcessos.Click

        On Error GoTo Erro

        If Not supVerificaAutorizacao(mnuManProcessos, "") Then Exit Sub
        On Error Resume Next

        glbContextIDFuncao = mnuManProcessos.HelpContextID
        supLePermissoesFuncao(mnuManProcessos)

        Call supLog(mnuManProcessos, "")

        frmProcesso.Show(vbModeless, Nothing)

        Exit Sub

Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

#Region "Declaração dos Menus"
#End Region

End Class
