' Event handlers for a customization form that edits integration parameters: lookup buttons, tab
' switching on focus, field validation on exit, and button-bar actions. Each lookup button shows
' an hourglass and calls funConsultaTabela with a table key. If glbItemSelect is non-empty
' afterwards, it copies successive supRetiraRetorno results into form-level loc* variables and the
' field text, then sends TAB to move focus on; otherwise it sends focus back to the field. Enter
' handlers switch tabCustomizacao, tabDetalhesTJERJ or tabTJEParametros so the focused control is
' on screen. Leave handlers run supValidaCampo and, for code fields, look up a description. Errors
' go to supVerificaErro, whose result chooses between retrying and clearing the form.
Imports LannoLia
Imports VisualBasic6_Support
Imports VBLibrary.VBRUN.MousePointerConstants

Partial Class frmCustomizacao
    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Declared WithEvents so the class can bind to its events; the button bar's "Atualiza códigos
    ''' SAJ" event below sets it visible.
    ''' </summary>
    Public WithEvents sspAtualizaIntegracao As PrilaLio.SUPictureBox
    ''' <summary>
    ''' Declared WithEvents so the ButtonClick handlers below can attach through Handles; both
    ''' fields are filled from the "Fase2" lookup.
    ''' </summary>
    Public WithEvents mskTJEcdFasePetIntermediaria As PrilaLio.BravoVex
    Public WithEvents mskTJEcdFaseIntimacao As PrilaLio.BravoVex

    '--- Parâmetros da Integração com SAJ
    '--- Detalhes SAJ ---
    '--- Fim Detalhes SAJ ---

    '--- Detalhes TJERJ ---

    '--- Fim Detalhes TJERJ ---

    Private Sub mskTJEcdFasePeticionamentoInicial_ClickButton() Handles mskTJEcdFasePeticionamentoInicial.ButtonClick
        ' Any runtime error jumps to TrataErro, which resets the cursor before supVerificaErro
        ' decides what happens next.
        On Error GoTo TrataErro
        ' The hourglass is set before the lookup, so both the normal exit and the error path must
        ' restore vbDefault.
        Screen6.MousePointer = vbHourglass
        Call funConsultaTabela("Fase2")
        ' An empty glbItemSelect after the lookup means no row was chosen.
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            ' supRetiraRetorno is called twice in sequence; the first result goes to the variable
            ' and the second to the text box, so swapping these lines swaps what each receives.
            locTJEcdFasePeticionamentoInicial = supRetiraRetorno
            mskTJEcdFasePeticionamentoInicial.Text = supRetiraRetorno
            ' Sending TAB moves focus to the next control, so the field's Leave event fires where
            ' one is handled.
            SendKeys("{TAB}", False)
        Else
            ' No selection: focus is returned to the field instead of moving on.
            supVoltaCampo(mskTJEcdFasePeticionamentoInicial)
        End If
        Screen6.MousePointer = vbDefault
        Exit Sub
TrataErro:
        Screen6.MousePointer = vbDefault
        ' A result of 1 makes Resume re-run the statement that failed, and 2 clears the form
        ' through zzzLimpaForm. Any other value ends the handler, and the sub exits with the
        ' cursor already restored.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call zzzLimpaForm()
        End Select
    End Sub

    Private Sub mskTJEFasePetIntermediaria_ButtonClick() Handles mskTJEcdFasePetIntermediaria.ButtonClick
        On Error GoTo TrataErro
        Screen6.MousePointer = vbHourglass
        Call funConsultaTabela("Fase2")
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            ' Same pattern as the other Fase2 lookups: one supRetiraRetorno result goes to the
            ' variable and the next to the text box.
            locSAJcdFasePeticionamentoIntermediario = supRetiraRetorno
            mskTJEcdFasePetIntermediaria.Text = supRetiraRetorno
            SendKeys("{TAB}", False)
        Else
            supVoltaCampo(mskTJEcdFasePetIntermediaria)
        End If
        Screen6.MousePointer = vbDefault
        Exit Sub
TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call zzzLimpaForm()
        End Select
    End Sub

    Private Sub mskTJEFaseIntimacao_ButtonClick() Handles mskTJEcdFaseIntimacao.ButtonClick
        On Error GoTo TrataErro
        Screen6.MousePointer = vbHourglass
        Call funConsultaTabela("Fase2")
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            ' The selected value is kept in a form-level variable as well as shown in the field.
            locSAJcdFaseIntimacao = supRetiraRetorno
            mskTJEcdFaseIntimacao.Text = supRetiraRetorno
            SendKeys("{TAB}", False)
        Else
            supVoltaCampo(mskTJEcdFaseIntimacao)
        End If
        Screen6.MousePointer = vbDefault
        Exit Sub
TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call zzzLimpaForm()
        End Select
    End Sub

    Private Sub mskTJEMotivoAusenteGRERJ_ClickButton() Handles mskTJEMotivoAusenteGRERJ.ButtonClick
        On Error GoTo TrataErro
        Screen6.MousePointer = vbHourglass
        ' This lookup returns three values in order: the id, the code and the name of the absence
        ' reason. The field shows only the code.
        Call funConsultaTabela("TJE_Motivo_GRERJ_Ausente")
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            locIdMotivoGRERJAusente = supRetiraRetorno()
            loccdMotivoGRERJAusente = supRetiraRetorno()
            locnmMotivoGRERJAusente = supRetiraRetorno()
            ' The code is displayed, and the id stays in locIdMotivoGRERJAusente for the Leave
            ' handler's description lookup.
            mskTJEMotivoAusenteGRERJ.Text = loccdMotivoGRERJAusente
            ' The TAB triggers mskTJEMotivoAusenteGRERJ_Leave, which fills Description from the
            ' selected code.
            SendKeys("{TAB}", False)
        Else
            supVoltaCampo(mskTJEMotivoAusenteGRERJ)
        End If
        Screen6.MousePointer = vbDefault
        Exit Sub
TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call zzzLimpaForm()
        End Select
    End Sub

    Private Sub mskTJEMotivoAusenteGRERJ_Enter() Handles mskTJEMotivoAusenteGRERJ.Enter
        ' Moves to page 5 of tabCustomizacao and to page 0 of tabTJEParametros, where this field
        ' sits.
        tabCustomizacao.Tab = 5
        tabTJEParametros.Tab = 0
    End Sub

    Private Sub mskTJEMotivoAusenteGRERJ_Leave() Handles mskTJEMotivoAusenteGRERJ.Leave
        On Error GoTo TrataErro
        ' If the field fails supValidaCampo, no lookup is made.
        If Not supValidaCampo(mskTJEMotivoAusenteGRERJ) Then
            Exit Sub
        End If
        ' Val returns 0 for empty or non-numeric text, such as "" or "abc". In that case the
        ' handler leaves without a lookup or an error message.
        If Val(mskTJEMotivoAusenteGRERJ.Text) = 0 Then
            Exit Sub
        End If
        ' The description comes from the typed code together with locIdMotivoGRERJAusente, which
        ' the lookup button last set.
        mskTJEMotivoAusenteGRERJ.Description = funRetornaNomeMotivoGRERJAusente(mskTJEMotivoAusenteGRERJ.Text, True, locIdMotivoGRERJAusente)
        ' A blank description means the code was not found. The field is cleared, a warning is
        ' shown, and focus goes back to the field.
        If Trim(mskTJEMotivoAusenteGRERJ.Description) = "" Then
            mskTJEMotivoAusenteGRERJ.Clear()
            Call supSMsgBox("Motivo de ausência não cadastrada!", vbExclamation)
            Call supVoltaCampo(mskTJEMotivoAusenteGRERJ)
        End If
        Exit Sub
TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call zzzLimpaForm()
        End Select
    End Sub

    Private Sub mskProcuradorPrincipal_ClickButton() Handles mskProcuradorPrincipal.ButtonClick
        On Error GoTo TrataErro
        Screen6.MousePointer = vbHourglass
        Call funConsultaTabela("Procurador")
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            locSAJcdProcuradorPadrao = supRetiraRetorno
            mskProcuradorPrincipal.Text = supRetiraRetorno
            SendKeys("{TAB}", False)
        Else
            supVoltaCampo(mskProcuradorPrincipal)
        End If
        Screen6.MousePointer = vbDefault
        Exit Sub
TrataErro:
        ' Error 70 (VB's "Permission denied") is passed over with Resume Next before the cursor is
        ' reset. Execution continues after the failing statement, and the normal path then
        ' restores the cursor.
        If Err.Number = 70 Then Resume Next
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call zzzLimpaForm()
        End Select
    End Sub

    Private Sub mskSAJcdDocCDA_ClickButton()
        On Error GoTo TrataErro
        Screen6.MousePointer = vbHourglass
        ' Three results fill the debt-document variables and no text box is written. With no
        ' selection there is no Else branch, so the handler only restores the cursor.
        Call funConsultaTabela("DocumentoSAJ")
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            locSAJcdTipoDocDividaAtiva = supRetiraRetorno
            locSAJnrDocumentoDividaAtiva = supRetiraRetorno
            locSAJnrSequenciaDividaAtiva = supRetiraRetorno
            SendKeys("{TAB}", False)
        End If
        Screen6.MousePointer = vbDefault
        Exit Sub
TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call zzzLimpaForm()
        End Select
    End Sub

    Private Sub mskSAJcdDocPetInicial_ClickButton() Handles mskSAJcdDocPetInicial.ButtonClick
        On Error GoTo TrataErro
        Screen6.MousePointer = vbHourglass
        Call funConsultaTabela("DocumentoSAJ")
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            ' Four supRetiraRetorno results are used in order: type, document number and sequence
            ' go to variables, and the fourth goes to the field text.
            locSAJcdTipoDocPeticaoInicial = supRetiraRetorno
            locSAJnrDocumentoPeticaoInicial = supRetiraRetorno
            locSAJnrSequenciaPeticaoInicial = supRetiraRetorno
            mskSAJcdDocPetInicial.Text = supRetiraRetorno
            SendKeys("{TAB}", False)
        Else
            supVoltaCampo(mskSAJcdDocPetInicial)
        End If
        Screen6.MousePointer = vbDefault
        Exit Sub
TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call zzzLimpaForm()
        End Select
    End Sub

    Private Sub mskSAJcdDocPetInicial_Enter() Handles mskSAJcdDocPetInicial.Enter
        ' Page 4 of tabCustomizacao holds every SAJ field handled here.
        tabCustomizacao.Tab = 4
    End Sub

    Private Sub mskSAJFaseIntimacao_ClickButton() Handles mskSAJFaseIntimacao.ButtonClick
        On Error GoTo TrataErro
        Screen6.MousePointer = vbHourglass
        Call funConsultaTabela("Fase2")
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            locSAJcdFaseIntimacao = supRetiraRetorno
            mskSAJFaseIntimacao.Text = supRetiraRetorno
            SendKeys("{TAB}", False)
        Else
            supVoltaCampo(mskSAJFaseIntimacao)
        End If
        Screen6.MousePointer = vbDefault
        Exit Sub
TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call zzzLimpaForm()
        End Select
    End Sub

    Private Sub mskSAJFasePetInicial_ClickButton() Handles mskSAJFasePetInicial.ButtonClick
        On Error GoTo TrataErro
        Screen6.MousePointer = vbHourglass
        Call funConsultaTabela("Fase2")
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            locSAJcdFasePeticionamentoInicial = supRetiraRetorno
            mskSAJFasePetInicial.Text = supRetiraRetorno
            SendKeys("{TAB}", False)
        Else
            supVoltaCampo(mskSAJFasePetInicial)
        End If
        Screen6.MousePointer = vbDefault
        Exit Sub
TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call zzzLimpaForm()
        End Select
    End Sub

    Private Sub mskSAJFasePetInicial_Enter() Handles mskSAJFasePetInicial.Enter
        tabCustomizacao.Tab = 4
    End Sub

    Private Sub mskSAJFasePetIntermediaria_ClickButton() Handles mskSAJFasePetIntermediaria.ButtonClick
        On Error GoTo TrataErro
        Screen6.MousePointer = vbHourglass
        Call funConsultaTabela("Fase2")
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            locSAJcdFasePeticionamentoIntermediario = supRetiraRetorno
            mskSAJFasePetIntermediaria.Text = supRetiraRetorno
            SendKeys("{TAB}", False)
        Else
            supVoltaCampo(mskSAJFasePetIntermediaria)
        End If
        Screen6.MousePointer = vbDefault
        Exit Sub
TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call zzzLimpaForm()
        End Select
    End Sub

    Private Sub mskSAJNomeCertificado_Enter() Handles mskSAJNomeCertificado.Enter
        tabCustomizacao.Tab = 4
    End Sub
    Private Sub mskSAJNomeCertificadoCDA_Enter() Handles mskSAJNomeCertificadoCDA.Enter
        tabCustomizacao.Tab = 4
    End Sub

    Private Sub mskSAJNomeCertificadoPeticao_Enter() Handles mskSAJNomeCertificadoPeticao.Enter
        tabCustomizacao.Tab = 4
    End Sub

    Private Sub mskSAJURLWebservice_Enter() Handles mskSAJURLWebservice.Enter
        tabCustomizacao.Tab = 4
    End Sub

    Private Sub mskTipoCompromissoIntimacao_ClickButton() Handles mskTipoCompromissoIntimacao.ButtonClick
        On Error GoTo TrataErro
        Screen6.MousePointer = vbHourglass
        ' glbItemSelect is set to 3 before funConsultaTabela runs; the emptiness test below reads
        ' whatever value it holds once the lookup returns.
        glbItemSelect = 3
        Call funConsultaTabela("TipoCompromisso")
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            locSAJcdCompromisso = supRetiraRetorno
            mskTipoCompromissoIntimacao.Text = supRetiraRetorno
            SendKeys("{TAB}", False)
        Else
            supVoltaCampo(mskTipoCompromissoIntimacao)
        End If
        Screen6.MousePointer = vbDefault
        Exit Sub
TrataErro:
        Screen6.MousePointer = vbDefault
        ' In this handler the cursor is reset before the error-70 check, so a Resume Next
        ' continues with the default cursor showing.
        If Err.Number = 70 Then Resume Next
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call zzzLimpaForm()
        End Select
    End Sub

    Private Sub mskTJEcdDocPetInicial_ClickButton() Handles mskTJEcdDocPetInicial.ButtonClick
        On Error GoTo TrataErro
        Screen6.MousePointer = vbHourglass
        Call funConsultaTabela("DocumentoSAJ")
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            locTJEcdTipoDocPeticaoInicial = supRetiraRetorno
            locTJEnrDocumentoPeticaoInicial = supRetiraRetorno
            locTJEnrSequenciaPeticaoInicial = supRetiraRetorno
            mskTJEcdDocPetInicial.Text = supRetiraRetorno
            SendKeys("{TAB}", False)
        Else
            supVoltaCampo(mskTJEcdDocPetInicial)
        End If
        Screen6.MousePointer = vbDefault
        Exit Sub
TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call zzzLimpaForm()
        End Select
    End Sub

    Private Sub mskTJEcdDocPetInicial_Enter() Handles mskTJEcdDocPetInicial.Enter
        tabCustomizacao.Tab = 5
        tabTJEParametros.Tab = 0
    End Sub

    Private Sub mskTJEcdPessoa_ClickButton() Handles mskTJEcdPessoa.ButtonClick
        ' The handling is the same as the other lookups, only under a different label name.
        On Error GoTo TrataErroAdivogado
        Screen6.MousePointer = vbHourglass
        Call funConsultaTabela("Pessoa")
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            ' Only one result is taken, and no form variable is set; the person's name is resolved
            ' later in mskTJEcdPessoa_Leave.
            mskTJEcdPessoa.Text = supRetiraRetorno
            SendKeys("{TAB}", False)
        Else
            supVoltaCampo(mskTJEcdPessoa)
        End If
        Screen6.MousePointer = vbDefault
        Exit Sub
TrataErroAdivogado:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call zzzLimpaForm()
        End Select
    End Sub

    Private Sub mskTJEcdPessoa_Enter() Handles mskTJEcdPessoa.Enter
        tabCustomizacao.Tab = 5
        tabTJEParametros.Tab = 0
    End Sub

    Private Sub mskTJEcdPessoa_Leave() Handles mskTJEcdPessoa.Leave
        On Error GoTo TrataErro
        If Not supValidaCampo(mskTJEcdPessoa) Then
            Exit Sub
        End If
        If Val(mskTJEcdPessoa.Text) = 0 Then
            Exit Sub
        End If
        ' ProcuraPessoa turns the typed code into the name shown as Description.
        mskTJEcdPessoa.Description = ProcuraPessoa(mskTJEcdPessoa.Text)
        If Trim(mskTJEcdPessoa.Description) = "" Then
            ' For an unknown person, the manifestant and password fields are cleared but the typed
            ' code is kept, and focus returns to the code field.
            mskTJEideManifestante.Clear()
            mskTJEdsSenha.Clear()
            Call supSMsgBox("Pessoa não cadastrada!", vbExclamation)
            Call supVoltaCampo(mskTJEcdPessoa)
            Exit Sub
        End If
        ' Manifestant data is loaded only when the person was found.
        Call subTJECarregaDadosManifestante()
        Exit Sub
TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call zzzLimpaForm()
        End Select
    End Sub

    Private Sub mskTJEdsSenha_Enter() Handles mskTJEdsSenha.Enter
        tabCustomizacao.Tab = 5
        tabTJEParametros.Tab = 0
    End Sub

    Private Sub trgCodigoProcessoSP_Enter() Handles trgCodigoProcessoSP.Enter
        tabCustomizacao.Tab = 3
    End Sub

    Private Sub mskcdProxEnvio_Enter() Handles mskcdProxEnvio.Enter
        tabCustomizacao.Tab = 0
    End Sub

    Private Sub mskcdProxEnvio_Leave() Handles mskcdProxEnvio.Leave
        ' The result of supValidaCampo is not used; the call only runs its validation on the
        ' field.
        Call supValidaCampo(mskcdProxEnvio)
    End Sub

    Private Sub mskcdProxProcesso_Enter() Handles mskcdProxProcesso.Enter
        tabCustomizacao.Tab = 0
    End Sub

    Private Sub mskcdProxProcesso_Leave() Handles mskcdProxProcesso.Leave
        Call supValidaCampo(mskcdProxProcesso)
    End Sub

    Private Sub mskCdTipoAcao_Change() Handles mskcdTipoacao.Change
        ' A tipo de ação of zero or empty text (Val gives 0) clears mskcdAssunto, so no assunto
        ' stays set without an action type.
        If Val(mskcdTipoacao.Text) = 0 Then
            mskcdAssunto.Clear()
        End If
    End Sub

    Private Sub mskcdTipoacao_Enter() Handles mskcdTipoacao.Enter
        tabCustomizacao.Tab = 1
    End Sub

    Private Sub mskContaFundPerj_Enter() Handles mskContaFundPerj.Enter
        ' These FUNPERJ and parcel fields are on page 1 of tabDetalhesTJERJ.
        tabDetalhesTJERJ.Tab = 1
    End Sub

    Private Sub mskContaFundPerj_Leave() Handles mskContaFundPerj.Leave
        Call supValidaCampo(mskContaFundPerj)
    End Sub

    Private Sub mskContaFUNPERJ_Tipo3_Enter() Handles mskContaFUNPERJ_Tipo3.Enter
        tabDetalhesTJERJ.Tab = 1
    End Sub

    Private Sub mskContaFUNPERJ_Tipo3_Leave() Handles mskContaFUNPERJ_Tipo3.Leave
        Call supValidaCampo(mskContaFUNPERJ_Tipo3)
    End Sub

    Private Sub mskLink_Enter() Handles mskLink.Enter
        ' Login, password and link fields are on page 2 of both tabCustomizacao and
        ' tabDetalhesTJERJ.
        tabCustomizacao.Tab = 2
        tabDetalhesTJERJ.Tab = 2
    End Sub

    Private Sub mskLink_Leave() Handles mskLink.Leave
        ' Structured Try/Catch is used here instead of On Error. A failure is reported through
        ' supRetornaErroTraduzido with a critical message box, and the form is not cleared.
        Try
            If Not supValidaCampo(mskLink) Then
                Exit Sub
            End If
            ' supCampoPreenchido runs only after supValidaCampo accepts the field.
            supCampoPreenchido(mskLink)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Private Sub mskLogin_Enter() Handles mskLogin.Enter
        tabCustomizacao.Tab = 2
        tabDetalhesTJERJ.Tab = 2
    End Sub

    Private Sub mskLogin_Leave() Handles mskLogin.Leave
        Try
            If Not supValidaCampo(mskLogin) Then
                Exit Sub
            End If
            supCampoPreenchido(mskLogin)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Private Sub mskQdtParcelasAcordo_Enter() Handles mskQdtParcelasAcordo.Enter
        tabDetalhesTJERJ.Tab = 1
    End Sub

    Private Sub mskQdtParcelasAcordo_Leave() Handles mskQdtParcelasAcordo.Leave
        Call supValidaCampo(mskQdtParcelasAcordo)
    End Sub

    Private Sub mskSenha_Enter() Handles mskSenha.Enter
        tabCustomizacao.Tab = 2
        tabDetalhesTJERJ.Tab = 2
    End Sub

    Private Sub mskSenha_Leave() Handles mskSenha.Leave
        Try
            If Not supValidaCampo(mskSenha) Then
                Exit Sub
            End If
            supCampoPreenchido(mskSenha)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Private Sub optTpEnvio_Click(ByRef Index As Short)
        Try
            ' Index 0 disables login, password and link, and any other index enables all three,
            ' e.g. Index 1 turns them on.
            If Index = 0 Then
                mskLogin.Enabled = False
                mskSenha.Enabled = False
                mskLink.Enabled = False
            Else
                mskLogin.Enabled = True
                mskSenha.Enabled = True
                mskLink.Enabled = True
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub optTpEnvio_Enter(ByRef Index As Short)
        ' Moves to the tabDetalhesTJERJ page that holds the three fields this option controls.
        tabDetalhesTJERJ.Tab = 2
    End Sub

    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        Try
            ' Event names are compared as exact strings, and any other event is ignored.
            Select Case parEvento
                Case "Restaura"
                    ' "Restaura" runs zzzLimpaForm, the same routine the error handlers call when
                    ' supVerificaErro returns 2.
                    Call zzzLimpaForm()
                Case "Atualiza códigos SAJ"
                    ' Shows the update panel; no other step of the SAJ code update runs in this
                    ' handler.
                    Me.sspAtualizaIntegracao.Visible = True
            End Select
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub

End Class
