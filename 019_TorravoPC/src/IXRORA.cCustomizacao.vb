' Drives the customization form's integration pages. Check boxes turn whole groups of SAJ and TJE
' controls on or off. subTJECarregaDados copies the stored TJE parameters from ParametroSAJBLL
' into the controls and into the form-level loc ids, and funTJEGravaDados sends those ids and the
' control values back through subCarregaParametro and funAtualiza. Manifestant credentials are
' looked up by person code, then added, updated or removed through TJE_ManifestanteBLL, with
' PessoaBLL supplying a CNPJ/CPF when no credentials exist yet. The load writes the loc document,
' phase and motive ids and the save reads them, so a save sends whatever ids those fields hold at
' that moment.
Imports IXRORA.Negocio
Imports LannoLia
Imports VBLibrary

Partial Class frmCustomizacao
    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Sets Enabled on the SAJ controls from one flag; chkSAJIntegra_Click passes True only when
    ''' that box is checked. Labels are toggled along with their combos so a disabled group is
    ''' greyed as a whole.
    ''' </summary>
    Private Sub HabilitaCamposSAJ(parHabilita As Boolean)

        mskSAJURLWebservice.Enabled = parHabilita
        mskSAJFasePetInicial.Enabled = parHabilita
        lblSAJLocalCertificado.Enabled = parHabilita
        cmbSAJLocalCertificado.Enabled = parHabilita
        lblSAJNomeLocalCertificado.Enabled = parHabilita
        cmbSAJNomeLocalCertificado.Enabled = parHabilita
        mskSAJNomeCertificado.Enabled = parHabilita
        lblSAJLocalCertificadoCDA.Enabled = parHabilita
        cmbSAJLocalCertificadoCDA.Enabled = parHabilita
        lblSAJNomeLocalCertificadoCDA.Enabled = parHabilita
        cmbSAJNomeLocalCertificadoCDA.Enabled = parHabilita
        chkCertificadoCDA.Enabled = parHabilita
        ' The CDA box's Click handler is called right after its Enabled changes, so its click
        ' logic runs again against the new state; the petition box below gets the same treatment.
        chkCertificadoCDA_Click
        lblSAJLocalCertificadoPeticao.Enabled = parHabilita
        cmbSAJLocalCertificadoPeticao.Enabled = parHabilita
        lblSAJNomeLocalCertificadoPeticao.Enabled = parHabilita
        cmbSAJNomeLocalCertificadoPeticao.Enabled = parHabilita
        chkCertificadoPeticao.Enabled = parHabilita
        chkCertificadoPeticao_Click

        chkSAJIntegraAutomatico.Enabled = parHabilita
        mskSAJcdDocPetInicial.Enabled = parHabilita

        mskSAJFasePetIntermediaria.Enabled = parHabilita
        mskSAJFaseIntimacao.Enabled = parHabilita

        mskProcuradorPrincipal.Enabled = parHabilita
        mskTipoCompromissoIntimacao.Enabled = parHabilita
    End Sub

    Private Sub chkSAJIntegra_Click() Handles chkSAJIntegra.Click

        HabilitaCamposSAJ(chkSAJIntegra.Value = vbChecked)

    End Sub

    Private Sub chkSAJIntegra_Enter() Handles chkSAJIntegra.Enter

        ' Brings outer tab page 4 forward, the page every SAJ Enter handler here selects, so the
        ' control that just gained focus sits on the page shown.
        tabCustomizacao.Tab = 4

    End Sub

    Private Sub chkSAJIntegraAutomatico_Enter() Handles chkSAJIntegraAutomatico.Enter

        tabCustomizacao.Tab = 4

    End Sub

    Private Sub chkTJECertificadoCDA_Enter() Handles chkTJECertificadoCDA.Enter

        ' TJE controls sit in a nested tab: the outer page is 5 and tabTJEParametros picks the
        ' inner page, 1 for this box and cmbTJELocalCertificado, 0 for chkTJEIntegra.
        tabCustomizacao.Tab = 5

        tabTJEParametros.Tab = 1

    End Sub

    Private Sub chkTJEIntegra_Click() Handles chkTJEIntegra.Click

        subTJEHabilitaCampos(chkTJEIntegra.Value = vbChecked)

    End Sub

    ''' <summary>
    ''' chkTJEIntegra is always left enabled, whatever the flag, so integration can be switched back
    ''' on after everything else is disabled; every other listed TJE field, label and certificate
    ''' control follows the flag. The manifestant Add and Remove buttons are not touched here, since
    ''' subTJEHabilitaComandosManifestante sets them.
    ''' </summary>
    Private Sub subTJEHabilitaCampos(ByVal parinHabilita As Boolean)

        chkTJEIntegra.Enabled = True
        chkTJEHomologacao.Enabled = parinHabilita
        chkTJEIntegraAutomatico.Enabled = parinHabilita

        mskTJEcdDocPetInicial.Enabled = parinHabilita
        mskTJEMotivoAusenteGRERJ.Enabled = parinHabilita

        mskTJEcdPessoa.Enabled = parinHabilita
        mskTJEideManifestante.Enabled = parinHabilita
        mskTJEcdFasePeticionamentoInicial.Enabled = parinHabilita
        mskTJEcdFasePetIntermediaria.Enabled = parinHabilita
        mskTJEcdFaseIntimacao.Enabled = parinHabilita

        mskTJEdsSenha.Enabled = parinHabilita

        lblTJEideManifestante.Enabled = parinHabilita
        lblTJEdsSenha.Enabled = parinHabilita

        cmbTJELocalCertificado.Enabled = parinHabilita
        cmbTJENomeLocalCertificado.Enabled = parinHabilita
        mskTJENomeCertificado.Enabled = parinHabilita
        lblTJELocalCertificado.Enabled = parinHabilita
        lblTJENomeLocalCertificado.Enabled = parinHabilita

        cmbTJELocalCertificadoPeticao.Enabled = parinHabilita
        cmbTJENomeLocalCertificadoPeticao.Enabled = parinHabilita
        mskTJENomeCertificadoPeticao.Enabled = parinHabilita
        chkTJECertificadoPeticao.Enabled = parinHabilita
        lblTJELocalCertificadoPeticao.Enabled = parinHabilita
        lblTJENomeLocalCertificadoPeticao.Enabled = parinHabilita

        cmbTJELocalCertificadoCDA.Enabled = parinHabilita
        cmbTJENomeLocalCertificadoCDA.Enabled = parinHabilita
        mskTJENomeCertificadoCDA.Enabled = parinHabilita
        chkTJECertificadoCDA.Enabled = parinHabilita
        lblTJELocalCertificadoCDA.Enabled = parinHabilita
        lblTJENomeLocalCertificadoCDA.Enabled = parinHabilita

        mskTJETamanhoAnexo.Enabled = parinHabilita
    End Sub

    ''' <summary>
    ''' Refreshes the TJE page from the stored parameter record. Ids are kept in form-level fields,
    ''' while the masked boxes show only the text that ProcuraDocumento, ProcuraFase or the motive
    ''' lookups return for them, so funTJEGravaDados saves the ids rather than the displayed text.
    ''' </summary>
    Private Sub subTJECarregaDados()

        Dim linExiste As Boolean
        Dim lobjParametro As New ParametroSAJBLL

        On Error GoTo TrataErro

        ' Ids are zeroed first so that, when no parameter record exists, no id from an earlier
        ' load carries over into the next save.
        locTJEcdTipoDocPeticaoInicial = 0
        locTJEnrDocumentoPeticaoInicial = 0
        locTJEnrSequenciaPeticaoInicial = 0

        locTJEcdTipoDocDividaAtiva = 0
        locTJEnrDocumentoDividaAtiva = 0
        locTJEnrSequenciaDividaAtiva = 0

        locIdMotivoGRERJAusente = 0

        If lobjParametro.funExisteParametro(linExiste) Then
            chkTJEIntegra.Value = IIf(lobjParametro.inIntegracaoSAJ, vbChecked, vbUnchecked)
            chkTJEHomologacao.Value = IIf(lobjParametro.inHomologacaoTJE, vbChecked, vbUnchecked)
            chkTJEIntegraAutomatico.Value = IIf(lobjParametro.inIntegracaoAutomatica, vbChecked, vbUnchecked)

            ' The petition document is identified by type, number and sequence together; the box
            ' is filled only when the type is positive, so a zero type leaves whatever text the
            ' box already holds.
            locTJEcdTipoDocPeticaoInicial = lobjParametro.cdTipoDocPeticaoInicial
            locTJEnrDocumentoPeticaoInicial = lobjParametro.nrDocumentoPeticaoInicial
            locTJEnrSequenciaPeticaoInicial = lobjParametro.nrSequenciaPeticaoInicial
            If locTJEcdTipoDocPeticaoInicial > 0 Then
                mskTJEcdDocPetInicial.Text = modPCPROJET.ProcuraDocumento(locTJEcdTipoDocPeticaoInicial, locTJEnrDocumentoPeticaoInicial, locTJEnrSequenciaPeticaoInicial)
            End If

            ' The debt-document triple is kept for the save but is not shown in any control here.
            locTJEcdTipoDocDividaAtiva = lobjParametro.cdTipoDocDividaAtiva
            locTJEnrDocumentoDividaAtiva = lobjParametro.nrDocumentoDividaAtiva
            locTJEnrSequenciaDividaAtiva = lobjParametro.nrSequenciaDividaAtiva

            locIdMotivoGRERJAusente = lobjParametro.idMotivoGRERJAusente

            ' The intermediate and intimation phases are stored in the locSAJ fields, and
            ' funTJEGravaDados sends those same fields, so after this load they hold the TJE
            ' record's phases.
            locTJEcdFasePeticionamentoInicial = lobjParametro.cdFasePeticionamentoInicial
            If locTJEcdFasePeticionamentoInicial > 0 Then
                mskTJEcdFasePeticionamentoInicial.Text = modPCPROJET.ProcuraFase(locTJEcdFasePeticionamentoInicial)
            End If
            locSAJcdFasePeticionamentoIntermediario = lobjParametro.cdFasePeticionamentoIntermediario
            If locSAJcdFasePeticionamentoIntermediario > 0 Then
                mskTJEcdFasePetIntermediaria.Text = modPCPROJET.ProcuraFase(locSAJcdFasePeticionamentoIntermediario)
            End If
            locSAJcdFaseIntimacao = lobjParametro.cdFaseIntimacao
            If locSAJcdFaseIntimacao > 0 Then
                mskTJEcdFaseIntimacao.Text = modPCPROJET.ProcuraFase(locSAJcdFaseIntimacao)
            End If

            ' The motive's code and description come from two lookups on the same id; a zero id
            ' leaves both as they were.
            If locIdMotivoGRERJAusente > 0 Then

                mskTJEMotivoAusenteGRERJ.Text = modPCPROJET.funRetornaCodigoMotivoGRERJAusente(locIdMotivoGRERJAusente)
                mskTJEMotivoAusenteGRERJ.Description = modPCPROJET.funRetornaNomeMotivoGRERJAusente(locIdMotivoGRERJAusente, False, 0)

            End If

            ' A saved store location or name replaces the combo text only when it is non-empty, so
            ' an empty value keeps the combo's current text, while the friendly name is always
            ' overwritten. The petition and CDA certificates below follow the same pattern.
            If lobjParametro.dsLocalArmazenamentoCertAutenticacao <> "" Then
                cmbTJELocalCertificado.Text = lobjParametro.dsLocalArmazenamentoCertAutenticacao
            End If
            If lobjParametro.dsNomeArmazenamentoCertAutenticacao <> "" Then
                cmbTJENomeLocalCertificado.Text = lobjParametro.dsNomeArmazenamentoCertAutenticacao
            End If
            mskTJENomeCertificado.Text = lobjParametro.dsNomeAmigavelCertAutenticacao

            If lobjParametro.dsLocalArmazenamentoCertPeticao <> "" Then
                cmbTJELocalCertificadoPeticao.Text = lobjParametro.dsLocalArmazenamentoCertPeticao
            End If
            If lobjParametro.dsNomeArmazenamentoCertPeticao <> "" Then
                cmbTJENomeLocalCertificadoPeticao.Text = lobjParametro.dsNomeArmazenamentoCertPeticao
            End If
            mskTJENomeCertificadoPeticao.Text = lobjParametro.dsNomeAmigavelCertPeticao
            chkTJECertificadoPeticao.Value = IIf(lobjParametro.inSelecionarCertificadoPeticao, vbChecked, vbUnchecked)

            If lobjParametro.dsLocalArmazenamentoCertCDA <> "" Then
                cmbTJELocalCertificadoCDA.Text = lobjParametro.dsLocalArmazenamentoCertCDA
            End If
            If lobjParametro.dsNomeArmazenamentoCertCDA <> "" Then
                cmbTJENomeLocalCertificadoCDA.Text = lobjParametro.dsNomeArmazenamentoCertCDA
            End If
            mskTJENomeCertificadoCDA.Text = lobjParametro.dsNomeAmigavelCertCDA
            chkTJECertificadoCDA.Value = IIf(lobjParametro.inSelecionarCertificadoCDA, vbChecked, vbUnchecked)

            ' The attachment size is assigned to the text box as stored, with no formatting.
            mskTJETamanhoAnexo.Text = lobjParametro.inTamanhoAnexo

        Else
            ' With no record, the integration flags are cleared, the friendly names are emptied
            ' and each certificate combo goes to its first entry, which needs every combo to hold
            ' at least one item.
            chkTJEIntegra.Value = vbUnchecked
            chkTJEIntegraAutomatico.Value = vbUnchecked
            mskTJEcdDocPetInicial.Clear()
            mskTJENomeCertificado.Clear()
            mskTJENomeCertificadoPeticao.Clear()
            mskTJENomeCertificadoCDA.Clear()
            cmbTJELocalCertificado.ListIndex = 0
            cmbTJENomeLocalCertificado.ListIndex = 0
            cmbTJELocalCertificadoPeticao.ListIndex = 0
            cmbTJENomeLocalCertificadoPeticao.ListIndex = 0
            cmbTJELocalCertificadoCDA.ListIndex = 0
            cmbTJENomeLocalCertificadoCDA.ListIndex = 0
            chkTJECertificadoPeticao.Value = vbUnchecked
            chkTJECertificadoCDA.Value = vbUnchecked
        End If

        ' Manifestant fields are cleared on every load, leaving Add and Remove disabled until a
        ' person code is looked up again.
        subTJELimpaCamposManifestante()

        ' Field enabling follows the loaded integration flag rather than the checkbox; when a
        ' record was found, both hold the same value.
        subTJEHabilitaCampos(lobjParametro.inIntegracaoSAJ)

        If linExiste Then

            TrataErro:

            supSMsgBox("Não foi possível carregar os dados de integração do TJE.", vbCritical + vbOKOnly)
            chkTJEIntegra.Enabled = False

        End If

        lobjParametro = Nothing

    End Sub

    ''' <summary>
    ''' Looks up credentials for the person code typed in mskTJEcdPessoa and sets the buttons from
    ''' what it finds. Found credentials fill id and password and allow Update and Remove; a known
    ''' person without credentials fills the CNPJ/CPF, empties the password and allows only Add;
    ''' neither allows nothing. Any other outcome, and any runtime error, falls through to
    ''' TrataErro, which reports, clears the fields and returns focus to the person code.
    ''' </summary>
    Private Sub subTJECarregaDadosManifestante()

        Dim linExiste As Boolean
        Dim lobjManifestante As New TJE_ManifestanteBLL
        Dim lobjPessoa As New PessoaBLL

        On Error GoTo TrataErro

        lobjManifestante.subCarregaManifestante(0, mskTJEcdPessoa.Text, "", "")

        If lobjManifestante.funExisteManifestante(linExiste) Then
            mskTJEideManifestante.Text = lobjManifestante.ideManifestante
            mskTJEdsSenha.Text = lobjManifestante.dsSenhaManifestante
            subTJEHabilitaComandosManifestante(True)
            GoTo SaidaRotina
        Else
            If Not linExiste Then
                ' The person is looked up by the same code; funCNPJCPF(False) supplies the
                ' identifier proposed for a new manifestant, and the password has to be typed.
                lobjPessoa.subCarregaPessoa(mskTJEcdPessoa.Text, "", "", 0, #12/30/1899#, False)
                If lobjPessoa.funExistePessoa(linExiste) Then
                    mskTJEideManifestante.Text = lobjPessoa.funCNPJCPF(False)
                    mskTJEdsSenha.Clear()
                    subTJEHabilitaComandosManifestante(False, True)
                    GoTo SaidaRotina
                ElseIf Not linExiste Then
                    subTJEHabilitaComandosManifestante(False)
                    GoTo SaidaRotina
                End If
            End If
        End If

        TrataErro:

        supSMsgBox("Ocorreu um problema ao carregar os dados do manifestante.", vbCritical + vbOKOnly)

        subTJELimpaCamposManifestante()

        supVoltaCampo(mskTJEcdPessoa)

        ' Both objects are released on every exit, including the error path, which reaches this
        ' label by falling through.
        SaidaRotina:

        lobjManifestante = Nothing
        lobjPessoa = Nothing

    End Sub

    ''' <summary>
    ''' Add is enabled when either credentials or a person exist, Remove only when credentials
    ''' exist, and the caption reads Atualizar only for existing credentials. For example, (False,
    ''' True) gives Add enabled as Adicionar with Remove disabled, and (False) alone disables both.
    ''' </summary>
    Private Sub subTJEHabilitaComandosManifestante(parinExisteManifestante As Boolean, Optional parinExistePessoa As Boolean = False)

        cmdTJEAdicionarManifestante.Enabled = parinExisteManifestante Or parinExistePessoa
        cmdTJERemoverManifestante.Enabled = parinExisteManifestante

        cmdTJEAdicionarManifestante.Caption = IIf(parinExisteManifestante, "&Atualizar", "&Adicionar")

    End Sub

    Private Sub subTJELimpaCamposManifestante()

        mskTJEcdPessoa.Clear()
        mskTJEideManifestante.Clear()
        mskTJEdsSenha.Clear()

        subTJEHabilitaComandosManifestante(False)

    End Sub

    ''' <summary>
    ''' Returns True only when funAtualiza succeeds; a failed update or a runtime error shows a
    ''' message and leaves the default False.
    ''' </summary>
    Private Function funTJEGravaDados() As Boolean

        Dim lobjParametro As New ParametroSAJBLL

        On Error GoTo TrataErro

        ' Called before the parameter object is filled. It takes the code typed in the field and
        ' True, while the load path passes the id and False. A blank or zero code, which the field's
        ' Leave lets pass, is no motive.
        If Val(mskTJEMotivoAusenteGRERJ.Text) = 0 Then
            locIdMotivoGRERJAusente = 0
        Else
            modPCPROJET.funRetornaNomeMotivoGRERJAusente(mskTJEMotivoAusenteGRERJ.Text, True, locIdMotivoGRERJAusente)
        End If
        ' Arguments are positional and must keep subCarregaParametro's order: ids come from the
        ' loc fields, certificate settings come from the combos and boxes as displayed, and the
        ' third argument is passed empty.
        lobjParametro.subCarregaParametro(chkTJEIntegra.Checked, chkTJEHomologacao.Checked, "", chkTJEIntegraAutomatico.Checked, locTJEcdTipoDocPeticaoInicial, locTJEnrDocumentoPeticaoInicial, locTJEnrSequenciaPeticaoInicial, locTJEcdTipoDocDividaAtiva, locTJEnrDocumentoDividaAtiva, locTJEnrSequenciaDividaAtiva, locIdMotivoGRERJAusente, locTJEcdFasePeticionamentoInicial, locSAJcdFasePeticionamentoIntermediario, locSAJcdFaseIntimacao, cmbTJELocalCertificado.Text, cmbTJENomeLocalCertificado.Text, mskTJENomeCertificado.Text, cmbTJELocalCertificadoPeticao.Text, cmbTJENomeLocalCertificadoPeticao.Text, mskTJENomeCertificadoPeticao.Text, chkTJECertificadoPeticao.Checked, cmbTJELocalCertificadoCDA.Text, cmbTJENomeLocalCertificadoCDA.Text, mskTJENomeCertificadoCDA.Text, chkTJECertificadoCDA.Checked, mskTJETamanhoAnexo.Text)

        If lobjParametro.funAtualiza() Then
            funTJEGravaDados = True
        Else
            supSMsgBox("Não foi possível gravar os dados de integração do TJE.", vbExclamation + vbOKOnly)
        End If

        ' Skips the error message on the normal path.
        GoTo SaidaRotina

        TrataErro:

        supSMsgBox("Ocorreu um problema ao gravar os dados de integração do TJE.", vbCritical + vbOKOnly)

        SaidaRotina:

    End Function

    Private Sub chkTJEIntegra_Enter() Handles chkTJEIntegra.Enter

        tabCustomizacao.Tab = 5
        tabTJEParametros.Tab = 0

    End Sub

    Private Sub chkUtilizaDigitoCadastro_Enter() Handles chkUtilizaDigitoCadastro.Enter

        tabCustomizacao.Tab = 0

    End Sub

    Private Sub chkUtilizaDigitoCadastro_Leave() Handles chkUtilizaDigitoCadastro.Leave
        supValidaCampo(chkUtilizaDigitoCadastro)
    End Sub


    ''' <summary>
    ''' Asks for confirmation first, because unsaved edits are ignored and the run can take minutes.
    ''' The form is disabled while funAtualizarDadosIntegracaoSAJ runs, and it is re-enabled in both
    ''' outcomes before the result message; ShellString is passed through unchanged.
    ''' </summary>
    Private Sub subAtualizarDadosIntegracaoSAJ(Optional ShellString As String = "")

        If supFMsgBox("As alterações efetuadas não salvas serão ignoradas nesta rotina." & vbLf & "Esta rotina pode demorar alguns minutos." & vbLf & "Deseja realizar a atualização dos dados de integração SAJ?", vbQuestion + vbYesNo, 0) = vbYes Then
            Me.Enabled = False
            If funAtualizarDadosIntegracaoSAJ(ShellString) Then
                Me.Enabled = True
                supSMsgBox("Atualização dos dados de integração efetuada com sucesso!", vbInformation + vbOKOnly)
            Else
                Me.Enabled = True
                supSMsgBox("Não foi possível realizar a atualização dos dados de integração.", vbCritical + vbOKOnly)
            End If
        End If
        
    End Sub

    Private Sub cmbSAJLocalCertificado_Enter() Handles cmbSAJLocalCertificado.Enter

        On Error GoTo TrataErro

        tabCustomizacao.Tab = 4

        GoTo SaidaRotina

        TrataErro:

        ' The error path restores the default mouse pointer, then acts on supVerificaErro's
        ' answer: 1 retries the failing statement through Resume, 2 clears the form with
        ' zzzLimpaForm, and any other value just leaves the handler.
        VisualBasic6_Support.Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                zzzLimpaForm()
        End Select

        SaidaRotina:

    End Sub

    Private Sub cmbSAJNomeLocalCertificado_Enter() Handles cmbSAJNomeLocalCertificado.Enter

        ' Same tab switch and error handling as cmbSAJLocalCertificado_Enter.
        On Error GoTo TrataErro

        tabCustomizacao.Tab = 4

        GoTo SaidaRotina

        TrataErro:

        VisualBasic6_Support.Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                zzzLimpaForm()
        End Select

        SaidaRotina:

    End Sub

    Private Sub cmbTJELocalCertificado_Enter() Handles cmbTJELocalCertificado.Enter

        tabCustomizacao.Tab = 5

        tabTJEParametros.Tab = 1

    End Sub

    ''' <summary>
    ''' Builds the argument list for the SAJ refresh from the checked boxes, each keyword with a
    ''' leading space and in a fixed order. With foro and assunto checked the string is " foro
    ''' assunto"; with none checked it stays empty, and the empty string is still passed on.
    ''' </summary>
    Private Sub cmdCarregar_Click() Handles cmdCarregar.Click

        Dim ltxtShell As String = ""
        If chkForo.Value = vbChecked Then
            ltxtShell = " foro"
        End If
        If chkCompetenciaeClasse.Value = vbChecked Then
            ltxtShell &= " competencia"
        End If
        If chkAssunto.Value = vbChecked Then
            ltxtShell &= " assunto"
        End If
        If chkTipoDiversa.Value = vbChecked Then
            ltxtShell &= " tipoDiversa"
        End If
        If chkTipoDocumento.Value = vbChecked Then
            ltxtShell &= " tipoDocumento"
        End If
        subAtualizarDadosIntegracaoSAJ(ltxtShell)
    End Sub

    Private Sub cmdFechar_Click() Handles cmdFechar.Click
        sspAtualizaIntegracao.Visible = False
    End Sub

    ''' <summary>
    ''' Guard used before credentials are written or removed: it returns False and puts focus back
    ''' on the field when supCampoPreenchido rejects it, so the caller can simply exit.
    ''' </summary>
    Private Function subCampoPreenchido(parCampo As Object) As Boolean

        subCampoPreenchido = True

        If Not supCampoPreenchido(parCampo) Then
            supVoltaCampo(parCampo)
            subCampoPreenchido = False
        End If

    End Function

    Private Sub cmdTJEAdicionarManifestante_Click() Handles cmdTJEAdicionarManifestante.Click

        Dim lobjManifestante As TJE_ManifestanteBLL

        On Error GoTo TrataErro

        ' The three manifestant fields must each pass the guard before anything is written; the
        ' first empty one gets focus and stops the handler.
        If Not subCampoPreenchido(mskTJEcdPessoa) Then
            Exit Sub
        End If

        If Not subCampoPreenchido(mskTJEideManifestante) Then
            Exit Sub
        End If

        If Not subCampoPreenchido(mskTJEdsSenha) Then
            Exit Sub
        End If

        lobjManifestante = New TJE_ManifestanteBLL

        ' The same call, with 0 as first argument, builds the object for lookup, save and removal;
        ' only the id and password arguments differ.
        lobjManifestante.subCarregaManifestante(0, mskTJEcdPessoa.Text, mskTJEideManifestante.Text, mskTJEdsSenha.Text)

        If lobjManifestante.funAtualiza Then
            supSMsgBox("Credenciais do manifestante gravadas com sucesso!", vbInformation + vbOKOnly)
        Else
            supSMsgBox("Não foi possível gravar os dados do manifestante.", vbExclamation + vbOKOnly)
        End If

        ' Fields are cleared whether or not the write succeeded, so the next person has to be
        ' looked up again before the buttons come back.
        subTJELimpaCamposManifestante()

        supVoltaCampo(mskTJEcdPessoa)

        supVoltaCampo(mskTJEcdPessoa)

        Exit Sub

        TrataErro:

        supSMsgBox("Ocorreu um problema ao gravar os dados do manifestante.", vbCritical + vbOKOnly)

    End Sub

    Private Sub cmdTJERemoverManifestante_Click() Handles cmdTJERemoverManifestante.Click

        Dim lobjManifestante As TJE_ManifestanteBLL

        On Error GoTo TrataErro

        If Not subCampoPreenchido(mskTJEcdPessoa) Then
            Exit Sub
        End If

        lobjManifestante = New TJE_ManifestanteBLL

        ' Removal needs only the person code; id and password are passed empty.
        lobjManifestante.subCarregaManifestante(0, mskTJEcdPessoa.Text, "", "")

        If lobjManifestante.funExclui() Then
            supSMsgBox("Credenciais do manifestante removidas com sucesso!", vbInformation + vbOKOnly)
        Else
            supSMsgBox("Não foi possível remover os dados do manifestante.", vbExclamation + vbOKOnly)
        End If

        subTJELimpaCamposManifestante()

        supVoltaCampo(mskTJEcdPessoa)

        supVoltaCampo(mskTJEcdPessoa)

        Exit Sub

        TrataErro:

        supSMsgBox("Ocorreu um problema ao remover os dados do manifestante.", vbCritical + vbOKOnly)

    End Sub

    ''' <summary>
    ''' Runs its body once, on the first Paint while glfprimeiraVez is set, and clears the flag
    ''' first so later repaints skip it. Both grids start with zero rows and their arrays are reset
    ''' to a single element, columns 1 and 2 get buttons, saving is enabled and the form is cleared.
    ''' </summary>
    Private Sub Form_Paint()
        If glfprimeiraVez Then
            glfprimeiraVez = False
            ReDim locCustomizacaoFormulario(0)

            trgFormulario.Rows = 0
            trgFormulario.Refresh(0)
            trgFormulario.Enabled = True
            trgFormulario.ColumnButton(1) = True
            trgFormulario.ColumnButton(2) = True

            ReDim locCodigoProcesso(0)

            trgCodigoProcessoSP.Rows = 0
            trgCodigoProcessoSP.Refresh(0)
            trgCodigoProcessoSP.Enabled = True
            trgCodigoProcessoSP.ColumnButton(1) = True
            trgCodigoProcessoSP.ColumnButton(2) = True

            sbbButtonBar.ButtonEnabled("Grava") = True
            Limpa_Form()
        End If
    End Sub

    ''' <summary>
    ''' Selects inner TJERJ page 1 only; unlike mskcdAtosDistribuidores_Enter, it leaves the outer
    ''' tab as it is.
    ''' </summary>
    Private Sub mskCCAcrescimo_Enter() Handles mskCCAcrescimo.Enter

        tabDetalhesTJERJ.Tab = 1

    End Sub

    Private Sub mskCCAcrescimo_Leave() Handles mskCCAcrescimo.Leave

        ' Every Leave handler here just hands its control to supValidaCampo.
        supValidaCampo(mskCCAcrescimo)

    End Sub

    Private Sub mskCCCAARJ_Enter() Handles mskCCCAARJ.Enter

        tabDetalhesTJERJ.Tab = 0

    End Sub

    Private Sub mskCCCAARJ_Leave() Handles mskCCCAARJ.Leave

        supValidaCampo(mskCCCAARJ)

    End Sub

    Private Sub mskCCFUNDPERJ_Tipo1_Enter() Handles mskCCFUNDPERJ_Tipo1.Enter

        tabDetalhesTJERJ.Tab = 0

    End Sub

    Private Sub mskCCFUNDPERJ_Tipo1_Leave() Handles mskCCFUNDPERJ_Tipo1.Leave

        supValidaCampo(mskCCFUNDPERJ_Tipo1)

    End Sub

    Private Sub mskCCFUNPERJ_Tipo1_Enter() Handles mskCCFUNPERJ_Tipo1.Enter

        tabDetalhesTJERJ.Tab = 0

    End Sub

    Private Sub mskCCFUNPERJ_Tipo1_Leave() Handles mskCCFUNPERJ_Tipo1.Leave

        supValidaCampo(mskCCFUNPERJ_Tipo1)

    End Sub

    Private Sub mskCCTaxaJudiciaria_Enter() Handles mskCCTaxaJudiciaria.Enter

        tabDetalhesTJERJ.Tab = 1

    End Sub

    Private Sub mskCCTaxaJudiciaria_Leave() Handles mskCCTaxaJudiciaria.Leave

        supValidaCampo(mskCCTaxaJudiciaria)

    End Sub

    Private Sub mskCCTJERJ_Enter() Handles mskCCTJERJ.Enter

        tabDetalhesTJERJ.Tab = 0

    End Sub

    Private Sub mskCCTJERJ_Leave() Handles mskCCTJERJ.Leave

        supValidaCampo(mskCCTJERJ)

    End Sub

    ''' <summary>
    ''' A zero area code clears the dependent action type and subject. Val reads leading digits, so
    ''' "" or "abc" gives 0 and clears both, while "12" keeps them.
    ''' </summary>
    Private Sub mskCdArea_Change() Handles mskcdArea.Change
        If Val(mskcdArea.Text) = 0 Then
            mskcdTipoacao.Clear()
            mskcdAssunto.Clear()
        End If
    End Sub

    Private Sub mskcdArea_Enter() Handles mskcdArea.Enter
        tabCustomizacao.Tab = 1
    End Sub

    Private Sub mskcdAssunto_Enter() Handles mskcdAssunto.Enter
        tabCustomizacao.Tab = 1
    End Sub

    Private Sub mskcdAtosDistribuidores_Enter() Handles mskcdAtosDistribuidores.Enter
        ' Sets both levels, outer page 2 and then inner TJERJ page 1, so the field is visible from
        ' any starting page.
        tabCustomizacao.Tab = 2
        tabDetalhesTJERJ.Tab = 1
    End Sub

    Private Sub mskcdAtosDistribuidores_Leave() Handles mskcdAtosDistribuidores.Leave
        supValidaCampo(mskcdAtosDistribuidores)
    End Sub

    Private Sub mskcdAtosEscrivoesDividaAtiva_Enter() Handles mskcdAtosEscrivoesDividaAtiva.Enter

        tabDetalhesTJERJ.Tab = 1

    End Sub

    Private Sub mskcdAtosEscrivoesDividaAtiva_Leave() Handles mskcdAtosEscrivoesDividaAtiva.Leave

        supValidaCampo(mskcdAtosEscrivoesDividaAtiva)

    End Sub

    Private Sub mskcdAtosOficiaisJustica_Enter() Handles mskcdAtosOficiaisJustica.Enter

        tabDetalhesTJERJ.Tab = 1

    End Sub

    Private Sub mskcdAtosOficiaisJustica_Leave() Handles mskcdAtosOficiaisJustica.Leave

        supValidaCampo(mskcdAtosOficiaisJustica)

    End Sub

    Private Sub mskcdCAARJ_Enter() Handles mskcdCAARJ.Enter

        tabDetalhesTJERJ.Tab = 1

    End Sub

    Private Sub mskcdCAARJ_Leave() Handles mskcdCAARJ.Leave

        supValidaCampo(mskcdCAARJ)

    End Sub

    Private Sub mskcdCCDistribuidor_Enter() Handles mskcdCCDistribuidor.Enter

        tabDetalhesTJERJ.Tab = 1

    End Sub

    Private Sub mskcdCCDistribuidor_Leave() Handles mskcdCCDistribuidor.Leave

        supValidaCampo(mskcdCCDistribuidor)

    End Sub

    Private Sub mskcdMunPadrao_Enter() Handles mskcdMunPadrao.Enter

        ' Outer page 0 is also the page chkUtilizaDigitoCadastro_Enter selects.
        tabCustomizacao.Tab = 0

    End Sub

    Private Sub mskcdPessoa_Enter() Handles mskcdPessoa.Enter

        tabCustomizacao.Tab = 1

    End Sub

End Class
