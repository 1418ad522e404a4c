' Holds the private logic of the process form. Form_Load fills the fixed combo lists, reads
' whether TJE integration is on, and shows or hides the folder-prefix controls. Limpa_Form resets
' every field, grid array and flag to an empty record; both the Limpa button and subTJELimpaForm
' depend on it. VerificaPreenchimentoCampos checks required fields and client rows.
' funTJEIncluirDados writes the TJE part and representative arrays and stamps the process code on
' rows that lack one. On closing, the temporary attachment files named after the user code are
' deleted, and closing is cancelled if that deletion fails.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports Torravo.SUCoringa.Ponteiro
Imports PrilaLio.SUMDIForm
Imports PrilaLio.SUForm
Imports LannoLia.modTALMERIA
Imports PrilaLio.SUList
Imports PCARCETIL.modPCARCETIL
Imports base = PrilaLio.SUForm
Imports System.Linq
Imports VisualBasic6_Support
Imports VBLibrary.VBRUN.MousePointerConstants

Partial Friend Class frmProcesso
    Inherits PrilaLio.SUForm

#Region "Funções Privadas"

    ''' <summary>
    ''' Returns False at the first failing check. The distribution number and date are paired, so
    ''' filling either one requires the other, but a filled date only demands the number while the
    ''' number field is enabled. Only the client check shows its own message here.
    ''' </summary>
    Private Function VerificaPreenchimentoCampos() As Boolean
        If Not supCampoPreenchido(mskCdArea) Then
            VerificaPreenchimentoCampos = False
            Exit Function

        ElseIf Not supCampoPreenchido(mskCdTipoAcao) Then
            VerificaPreenchimentoCampos = False
            Exit Function

        ElseIf Not supCampoPreenchido(mskcdAssunto) Then
            VerificaPreenchimentoCampos = False
            Exit Function

        ElseIf Not supCampoPreenchido(mskdtInclusao) Then
            VerificaPreenchimentoCampos = False
            Exit Function

        ElseIf Not String.IsNullOrWhiteSpace(mskNrDistribuicao.Text) AndAlso Not supCampoPreenchido(mskDtDistribuicao) Then
            VerificaPreenchimentoCampos = False
            Exit Function

        ElseIf Not String.IsNullOrWhiteSpace(mskDtDistribuicao.Text) AndAlso mskNrDistribuicao.Enabled AndAlso Not supCampoPreenchido(mskNrDistribuicao) Then
            VerificaPreenchimentoCampos = False
            Exit Function

        ElseIf locProcesso_PessoaClientes.Where(Function(x) x.cdPessoa <> 0).Count <= 0 Then

            supFMsgBox("É necessário informar pelo menos uma pessoa na Grade Clientes.", vbExclamation, 0)
            VerificaPreenchimentoCampos = False
            Exit Function

        End If

        VerificaPreenchimentoCampos = True
    End Function

    ''' <summary>
    ''' The loops start at index 1, so element 0 of each array is never written. The first
    ''' funAtualiza that returns False ends the function with False, and rows updated before it stay
    ''' updated.
    ''' </summary>
    Private Function funTJEIncluirDados() As Boolean
        On Error GoTo trataErro
        funTJEIncluirDados = False
        Dim lnX As Short
        For lnX = 1 To UBound(glfTJETabParteProcesso)
            ' Val yields 0 for empty or non-numeric text, in which case the row keeps code 0.
            If glfTJETabParteProcesso(lnX).cdProcesso = 0 Then glfTJETabParteProcesso(lnX).cdProcesso = Val(mskcdProcesso.Text)
            If glfTJETabParteProcesso(lnX).funAtualiza = False Then Exit Function
        Next lnX
        For lnX = 1 To UBound(glfTJETabRepresentanteProcesso)
            If glfTJETabRepresentanteProcesso(lnX).cdProcesso = 0 Then glfTJETabRepresentanteProcesso(lnX).cdProcesso = Val(mskcdProcesso.Text)
            If glfTJETabRepresentanteProcesso(lnX).funAtualiza = False Then Exit Function
        Next lnX
        funTJEIncluirDados = True
        Exit Function
trataErro:
        Screen6.MousePointer = vbDefault
        ' Retry re-runs the failing statement through Resume and abort clears the whole form. Any
        ' other answer leaves the False set at the top as the result.
        Select Case supVerificaErro(Err)
            Case vbRetry : Resume
            Case vbAbort : supLimpaForm(Me)
        End Select
    End Function

#End Region

#Region "Procedimentos Privados"

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        On Error GoTo trataErro

        Call Limpa_Form()
        mskcdProcesso.Enabled = True
        ' Focus goes back to the process code so a new lookup can start from an empty form.
        supVoltaCampo(mskcdProcesso)

        Exit Sub
trataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case vbRetry : Resume
            Case vbAbort : supLimpaForm(Me)
        End Select
    End Sub

    Private Sub Form_Load()
        Dim pTabParametro As ParametroSAJBLL
        Dim lbErro As Boolean

        Try

            ' The flag is True for the whole load. Both the normal path and the Catch reset it.
            glfinExecutandoFormLoad = True

            subPoeHelpContexIdObjetos((Me))
            supTornaLabelTransparente(Me)
            supAtribuiPermissaoBotoes(Me)

            Top = mdiPrincipal.ScaleHeight / 2 - Height / 2
            Left = mdiPrincipal.ScaleWidth / 2 - Width / 2

            supCentralizaForm(Me)

            'Verificação Particular
            'Para UF e Município
            locSGUFMunicipio = modPCARCETIL.ProcuraUFMunicipioPadrao()

            pTabParametro = New ParametroSAJBLL
            ' lbErro reports a failed parameter lookup. On failure the user is warned and Ctrl+F4
            ' is sent to close the window, but the rest of the load still runs.
            glfTJEPossuiIntegracao = pTabParametro.funPossuiIntegracaoTJE(lbErro)
            pTabParametro = Nothing
            If lbErro Then
                supSMsgBox("Ocorreu um problema ao verificar a parametrização de integração.", MsgBoxStyle.Critical)
                modRotinas.SendKeys("^{F4}", False)
            End If
            Call subTJEHabilitaCampos(glfTJEPossuiIntegracao, False)
            cmbInNatureza.AddItem("Administrativo")
            cmbInNatureza.AddItem("Judicial")
            cmbTipoProcedimento.AddItem("Cautelar")
            cmbTipoProcedimento.AddItem("Especial")
            cmbTipoProcedimento.AddItem("Ordinário")
            cmbTipoProcedimento.AddItem("Rito Sumário")
            cmbSituacaoProcesso.AddItem("Ativo")
            cmbSituacaoProcesso.AddItem("Baixado")


            subInicializaComboTipoPrefixoPasta()

            subInicializaComboProbabilidade()

            ' With folder prefixes in use, the folder number is locked and the sequence, prefix
            ' label and prefix combo are shown. Without prefixes it is the reverse.
            mskNrPasta.Enabled = Not inUsaPrefixoPasta
            msknrSeqPasta.Visible = inUsaPrefixoPasta
            lblPrefixoPasta.Visible = inUsaPrefixoPasta
            cmbTipoPrefixoPasta.Visible = inUsaPrefixoPasta

            glfprimeiraVez = True

            Screen6.MousePointer = vbDefault

            glfinExecutandoFormLoad = False
        Catch ex As Exception
            glfinExecutandoFormLoad = False
            Screen6.MousePointer = vbDefault
            ' Only a Cancel answer clears the form, and there is no retry path in this handler.
            Select Case supVerificaErro(Err)
                Case vbCancel : supLimpaForm(Me)
            End Select
        Finally
            pTabParametro = Nothing
        End Try

    End Sub

    Private Sub Form_QueryUnload(ByRef Cancel As Short, ByRef UnloadMode As Short)

        Dim locTemp As String
        locTemp = ""

        Try
            ' The pattern is Temp, the user code padded to five digits, then Anexo.*. For example,
            ' user 42 gives Temp00042Anexo.*.
            If VBLibrary.VB6Methods.Dir6("Temp" & VBLibrary.VB6Methods.Format6(glbCdUsuario, "00000", 0, 0) & "Anexo.*", FileAttribute.Normal) <> "" Then
                Kill("Temp" & VBLibrary.VB6Methods.Format6(glbCdUsuario, "00000", 0, 0) & "Anexo.*")
            End If
        Catch err As Exception
            ' Kill fails while an attachment is still open, so Cancel keeps the form open until
            ' the user closes those files.
            supSMsgBox("Feche o(s) arquivo(s) aberto(s) que estão anexado(s) ao processo antes de fechar a tela Anexa documentos! ", vbExclamation)
            Cancel = True
        End Try

    End Sub


    ''' <summary>
    ''' Grava and Exclui start disabled. Every combo goes back to its first item, and every grid
    ''' array is shrunk to a single element with its grid row count set to 0.
    ''' </summary>
    Private Sub Limpa_Form()
        On Error GoTo trataErro

        Enabled = True

        sbbButtonBar.ButtonEnabled("Grava") = False
        sbbButtonBar.ButtonEnabled("Exclui") = False

        mskcdProcesso.Enabled = True

        mskcdProcesso.Clear()
        mskcdprocessoOrigem.Clear()

        mskNrDistribuicao.Enabled = True
        mskDtDistribuicao.Enabled = True
        mskNrDistribuicao.Clear()
        mskCdArea.Clear()
        mskCdTipoAcao.Clear()
        mskcdAssunto.Clear()

        mskCdArea.Enabled = True
        mskCdTipoAcao.Enabled = True
        mskcdAssunto.Enabled = True

        mskcdOrgao.Clear()
        mskcdVara.Clear()
        mskdsObservacao.Clear()
        cmbInNatureza.ListIndex = 0
        cmbTipoProcedimento.ListIndex = 0
        cmbSituacaoProcesso.ListIndex = 0
        lblFase.Caption = ""
        lblOrgao.Caption = ""
        lblInstancia.Caption = ""
        lblJulgamento.Caption = ""
        lblVara.Caption = ""
        mskdtInclusao.Clear()
        mskDtDistribuicao.Clear()

        mskNrFolhas.Clear()
        mskNrVolumes.Clear()
        mskNrPasta.Clear()
        mskvlsucumbCalculado.Clear()
        mskvlSucumbRecebido.Clear()
        mskvlCausa.Clear()
        lblInRejeitadoTj.Caption = ""
        lblCdEnvio.Caption = ""
        lblValorCustas.Caption = ""

        cmbSituacaoProcesso.Visible = True
        lblSituacaoProcesso.Visible = False
        locClickButton = False
        locNovoRegistro = False
        locProcMenorCustomizacao = False
        glfCdProcessoPar = 0
        glfNrDistribuicao = 0

        ' Each indicator icon takes image 2 of its list and is disabled, which is the state for an
        ' empty record.
        picEmailHabilitado.Picture = imgEmail.ListImages.Item(2).ExtractIcon
        picEmailHabilitado.Enabled = False
        picSiteHabilitado.Picture = imgSite.ListImages.Item(2).ExtractIcon
        picSiteHabilitado.Enabled = False
        picEmailVara.Picture = imgVara.ListImages.Item(2).ExtractIcon
        picEmailVara.Enabled = False

        picDocAnexado.Picture = imgDocAnexado.ListImages.Item(2).ExtractIcon
        picDocAnexado.Enabled = False

        mskvlPedidoCausa.Clear()
        mskvlEstimado.Clear()

        lblUltimaAtualizacao.Caption = ""
        cmbProbabilidadePerda.ListIndex = 0

        ' Prefix controls are reset only when prefixes are in use, matching the visibility set in
        ' Form_Load. The stored prefix description is cleared either way.
        If inUsaPrefixoPasta Then
            cmbTipoPrefixoPasta.ListIndex = 0
            msknrSeqPasta.Clear()
        End If
        glfdsTipoPrefixoPasta = String.Empty

        ' ReDim to 0 leaves only index 0, and the grid is refreshed after its row count drops to 0
        ' so it shows no rows.
        ReDim locProcesso_PessoaOutras(0)
        trgPessoaOutras.Rows = 0
        trgPessoaOutras.Refresh(0)

        ReDim locProcesso_PessoaClientes(0)
        trgPessoaClientes.Rows = 0
        trgPessoaClientes.Refresh(0)

        ReDim locProcesso_Certidao(0)
        trgCertidao.Rows = 0
        trgCertidao.Refresh(0)
        CertidoesOriginais = Nothing

        subTJELimpaForm()
        tabProcesso.Tab = 0


        Screen6.MousePointer = vbDefault
        Exit Sub
trataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case vbRetry : Resume
            Case vbAbort : supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Clears the TJE part of the form, and Limpa_Form calls it near its end.
    ''' </summary>
    Private Sub subTJELimpaForm()
        Call subTJEInicializaPrioridade()
        mskTJENivelSigilo.Clear()

        ' Leaving only element 0 makes UBound 0, so the loops in funTJEIncluirDados, which start
        ' at 1, write nothing until rows are added.
        ReDim glfTJETabParteProcesso(0)
        ReDim glfTJETabRepresentanteProcesso(0)
        Call subTJERecarregaGrids()

        ' The flag is reset after the grids reload, so the form starts with no nivel-sigilo click
        ' pending.
        glfinExecutandoTJENivelSigiloClickButton = False
    End Sub

#End Region

End Class
