' Query form for legal processes. Form_Load fills the fixed combo lists, places the picture-box
' panels used as tab pages, and sets up the tab caption arrays. It then calls Limpa_Form, which
' resets every search argument and result grid and returns the form to the arguments tab. Each
' code field works in two steps: its button handler opens a lookup that returns the chosen code in
' glbItemSelect, and its Leave handler turns the typed code into a description label. Every
' handler uses the same TrataErro block: when supVerificaErro returns 1 the failing statement is
' retried with Resume, and when it returns 2 the form is cleared with supLimpaForm.
Imports IXRORA.Controlador
Imports IXRORA.Dominio
Imports IXRORA.Negocio
Imports LannoLia.modTALMERIA
Imports PrilaLio
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VBRUN.MousePointerConstants
Imports VisualBasic6_Support

Partial Friend Class frmConsultaProcessos
    Inherits PrilaLio.SUForm
    Private Sub Form_Load()
        On Error GoTo TrataErro
        ' The shared helpers run before any control is filled, so they act on the controls as they
        ' stand in the designer.
        subPoeHelpContexIdObjetos(Me)
        supAtribuiPermissaoBotoes(Me)

        supTornaLabelTransparente(Me)

        ' Each optional filter list starts with an empty item at index 0, which Limpa_Form selects
        ' to mean no filter on that field.
        cmbInNatureza.AddItem("")
        cmbInNatureza.AddItem("Administrativo")
        cmbInNatureza.AddItem("Judicial")

        cmbTipoProcedimento.AddItem("")
        cmbTipoProcedimento.AddItem("Cautelar")
        cmbTipoProcedimento.AddItem("Especial")
        cmbTipoProcedimento.AddItem("Ordinário")
        cmbTipoProcedimento.AddItem("Rito Sumário")

        cmbJulgamento.AddItem("")
        cmbJulgamento.AddItem("Acordo")
        cmbJulgamento.AddItem("Procedente")
        cmbJulgamento.AddItem("Parcialmente Procedente")
        cmbJulgamento.AddItem("Improcedente")
        cmbJulgamento.AddItem("Extinção s/ Julg. do Mérito")

        cmbSituacaoProcesso.AddItem("")
        cmbSituacaoProcesso.AddItem("Ativo")
        cmbSituacaoProcesso.AddItem("Baixado")

        cmbSituacaoEnvio.AddItem("")
        cmbSituacaoEnvio.AddItem("Aceito")
        cmbSituacaoEnvio.AddItem("Rejeitado")

        ' This list has no empty entry, so index 0 ("Ambos") is the default word-search scope.
        cmbPesquisaPalavra.AddItem("Ambos")
        cmbPesquisaPalavra.AddItem("Observações do Processo")
        cmbPesquisaPalavra.AddItem("Fase do Andamento")
        cmbPesquisaPalavra.AddItem("Observação do Andamento")

        cboTipoJUntada.AddItem("")
        cboTipoJUntada.AddItem("Anexados")
        cboTipoJUntada.AddItem("Apensados")
        cboTipoJUntada.AddItem("Principais")
        cboTipoJUntada.AddItem("Envolvidos na Juntada")

        cmbProbabilidadePerda.AddItem("")
        cmbProbabilidadePerda.AddItem("Provável")
        cmbProbabilidadePerda.AddItem("Possível")
        cmbProbabilidadePerda.AddItem("Remota")
        cmbProbabilidadePerda.AddItem("Todas")

        cboOperador.AddItem("E")
        cboOperador.AddItem("OU")

        cboSeparador.AddItem(";")
        cboSeparador.AddItem("/")
        cboSeparador.AddItem("\")
        cboSeparador.AddItem("<")
        cboSeparador.AddItem(">")

        ' Image 2 of each image list is shown with the picture disabled; Limpa_Form sets the same
        ' state again after each reset.
        picEmailHabilitado.Picture = imgEmail.ListImages.Item(2).ExtractIcon()
        picEmailHabilitado.Enabled = False

        picSiteHabilitado.Picture = imgSite.ListImages.Item(2).ExtractIcon()
        picSiteHabilitado.Enabled = False

        picEmailVara.Picture = imgEmailVara.ListImages.Item(2).ExtractIcon()
        picEmailVara.Enabled = False

        ' The picture boxes act as tab pages. Their borders are removed and they are placed at
        ' fixed offsets inside their containers, so the pages of one tab set overlap at the same
        ' spot.
        picTabs.BorderStyle = 0
        picTabs.Top = 615
        picTabs.Left = 90
        picTabs.Height = 6500

        picConsulta.BorderStyle = 0
        picConsulta.Top = 500
        picConsulta.Left = 100
        picConsulta.Height = 5895

        picArgumentos.BorderStyle = 0
        picArgumentos.Top = 435
        picArgumentos.Left = 95
        picArgumentos.Height = 5895

        picProcessos.BorderStyle = 0
        picProcessos.Top = 450
        picProcessos.Left = 85
        picProcessos.Height = 5300

        picTotais.BorderStyle = 0
        picTotais.Top = 430
        picTotais.Left = 95

        picTabsInterna.BorderStyle = 0
        picTabsInterna.Top = 840
        picTabsInterna.Left = 40
        picTabsInterna.Height = 4450

        picDadosGerais.BorderStyle = 0
        picDadosGerais.Left = 135
        picDadosGerais.Top = 400
        picDadosGerais.Height = 3900

        picPessoas.BorderStyle = 0
        picPessoas.Left = 135
        picPessoas.Top = 400
        picPessoas.Height = 3900

        picCertidoes.BorderStyle = 0
        picCertidoes.Left = 135
        picCertidoes.Top = 400
        picCertidoes.Height = 3900

        picObservacoes.BorderStyle = 0
        picObservacoes.Left = 135
        picObservacoes.Top = 400
        picObservacoes.Height = 3900

        picCompromissos.BorderStyle = 0
        picCompromissos.Left = 135
        picCompromissos.Top = 400
        picCompromissos.Height = 3900

        picCustas.BorderStyle = 0
        picCustas.Left = 120
        picCustas.Top = 400
        picCustas.Height = 3900

        picAndamentos.BorderStyle = 0
        picAndamentos.Left = 135
        picAndamentos.Top = 400
        picAndamentos.Height = 3900

        picTabsInternaAndamentos.BorderStyle = 0
        picTabsInternaAndamentos.Top = 700
        picTabsInternaAndamentos.Left = 40

        picAndamentosDadosGerais.BorderStyle = 0
        picAndamentosDadosGerais.Top = 500
        picAndamentosDadosGerais.Left = 120

        picAndamentosObsFase.BorderStyle = 0
        picAndamentosObsFase.Top = 500
        picAndamentosObsFase.Left = 120

        picAndamentosDescFase.BorderStyle = 0
        picAndamentosDescFase.Top = 500
        picAndamentosDescFase.Left = 120

        ' Captions go in slots 1 and up, so element 0 of each array is left unused.
        ReDim locTabItens(2)
        locTabItens(1) = "A&rgumentos de Consulta"
        locTabItens(2) = "&Consulta"

        ReDim locTabItensConsulta(2)
        locTabItensConsulta(1) = "Proce&ssos"
        locTabItensConsulta(2) = "Tot&ais dos Processos"

        ReDim locTabItem(7)
        locTabItem(1) = "&Dados Gerais"
        locTabItem(2) = "&Pessoas"
        locTabItem(3) = "Cer&tidões"
        locTabItem(4) = "&Observações"
        locTabItem(5) = "C&ustas"
        locTabItem(6) = "A&ndamentos"
        locTabItem(7) = "Co&mpromissos"

        ReDim locTabItemAndamentos(3)
        locTabItemAndamentos(1) = "Dados &Gerais"
        locTabItemAndamentos(2) = "D&escrição da Fase"
        locTabItemAndamentos(3) = "Obser&vações da Fase"

        ' Only the arguments page starts visible; the query page and every detail page stay hidden
        ' until their tab is chosen.
        picArgumentos.Visible = True
        picConsulta.Visible = False
        picTotais.Visible = False
        picProcessos.Visible = False
        picDadosGerais.Visible = False
        picPessoas.Visible = False
        picCertidoes.Visible = False
        picObservacoes.Visible = False
        picCompromissos.Visible = False
        picCustas.Visible = False
        picAndamentos.Visible = False

        ' Draws the outer tabs with tab 1 (the arguments tab) selected. Tag keeps that same index
        ' so other code can read which tab is current.
        supTabDialog(picTabs, locTabItens, 1, 0, 0)
        picTabs.Tag = 1

        ' The default UF is kept in the global glfSGUFMunicipio, so code outside this form can
        ' read it as well.
        glfSGUFMunicipio = ProcuraUFMunicipioPadrao()

        ' For "SP" the TJSP process-code labels are shown at Top 420, and the distribution-number
        ' row moves down to 630. The frame grows from 810 to 900 to make room for the extra row.
        If glfSGUFMunicipio = "SP" Then
            lblLabelProcTJSP.Visible = True
            lblCdProcessoSP.Visible = True
            lblLabelProcTJSP.Top = 420
            lblCdProcessoSP.Top = 420
            Label2(0).Top = 630
            lblNrDistribuicao.Top = 630

            fraProcesso.Height = 900
        Else
            lblLabelProcTJSP.Visible = False
            lblCdProcessoSP.Visible = False
            Label2(0).Top = 525
            lblNrDistribuicao.Top = 525

            fraProcesso.Height = 810
        End If

        ' Must run after the combos are filled: setting ListIndex to an index the list doesn't
        ' have raises an error, and the probability list needs five items to accept index 4.
        Limpa_Form()

        supCentralizaForm(Me)

        ' Restores the normal cursor in case an earlier step left the hourglass showing.
        Screen6.MousePointer = vbDefault

        Exit Sub

TrataErro:
        Screen6.MousePointer = vbDefault
        ' Case 1 retries the statement that failed; case 2 clears the form. Any other result just
        ' leaves the load handler.
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 'Erro
                supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub

    ''' <summary>
    ''' Resets all search arguments and results to their starting state. It is called at load and
    ''' can be called again to start a new query.
    ''' </summary>
    Private Sub Limpa_Form()

        On Error GoTo TrataErro

        mskcdTipoCadastro.Text = ""
        mskNrCadastro.Text = ""
        mskcdProcessoInicial.Text = ""
        mskcdProcessoFinal.Text = ""
        mskNrDistribuicao.Text = ""
        mskCdArea.Text = ""
        mskCdTipoAcao.Text = ""
        mskcdAssunto.Text = ""

        mskcdOrgao.Text = ""
        mskcdVara.Text = ""

        ' Index 0 is the blank entry added in Form_Load, meaning no filter.
        cmbInNatureza.ListIndex = 0

        cmbTipoProcedimento.ListIndex = 0
        cmbSituacaoProcesso.ListIndex = 0
        cmbJulgamento.ListIndex = 0
        cmbSituacaoEnvio.ListIndex = 0

        ' Defaults to "E" as the operator and ";" as the separator, the first items of each list.
        cboOperador.ListIndex = 0
        cboSeparador.ListIndex = 0
        cmbPesquisaPalavra.ListIndex = 0

        cboTipoJUntada.ListIndex = 0

        ' Index 4 selects "Todas". The list is "", Provável, Possível, Remota, Todas, so "Todas"
        ' sits at index 4.
        cmbProbabilidadePerda.ListIndex = 4

        msknrPasta.Text = ""
        msknrEnvio.Text = ""

        mskDtInicial.Text = ""
        mskDtFinal.Text = ""

        ' Option 0 is the default date type for the period filter.
        optTipoData(0).Value = True

        lblArea.Caption = ""
        lblTipoAcao.Caption = ""
        lblAssunto.Caption = ""
        lblOrgao.Caption = ""
        lblVara.Caption = ""

        mskCdPessoa.Text = ""

        ' The person-type list is emptied, not reset, so it holds nothing until it is filled
        ' again.
        lstTipoPessoa.Clear()

        chTodos.Value = 0

        lblNmPessoa.Caption = ""

        mskPesquisaOBS.Text = ""

        picEmailHabilitado.Picture = imgEmail.ListImages.Item(2).ExtractIcon()
        picEmailHabilitado.Enabled = False

        picSiteHabilitado.Picture = imgSite.ListImages.Item(2).ExtractIcon()
        picSiteHabilitado.Enabled = False

        picEmailVara.Picture = imgEmailVara.ListImages.Item(2).ExtractIcon()
        picEmailVara.Enabled = False

        picDocAnexado.Picture = imgDocAnexado.ListImages.Item(2).ExtractIcon()
        picDocAnexado.Enabled = False

        picJuntadaProcessos.Picture = imgJuntada.ListImages.Item(2).ExtractIcon()
        picJuntadaProcessos.Enabled = False
        ' The join-detail panel is hidden and the four record-navigation buttons are enabled
        ' again, which undoes any state left by the last join view.
        panDetalhamentoJuntada.Visible = False
        cmdPrimeiroProcesso.Enabled = True
        cmdUltimoProcesso.Enabled = True
        cmdProcessoAnterior.Enabled = True
        cmdProcessoPosterior.Enabled = True

        subLimpaDadosGerais()

        picArgumentos.Visible = True
        picConsulta.Visible = False

        ' Switches back to the arguments tab, keeping the tab display and Tag in step as Form_Load
        ' does.
        supTabDialog(picTabs, locTabItens, 1, 0, 0)
        picTabs.Tag = 1

        ' Each detail grid is disabled, its backing array is shrunk to one element, and its row
        ' count is set to zero. The Refresh call then redraws the grid empty.
        trgPessoaOutras.Enabled = False
        ReDim locPessoaOutras(0)
        trgPessoaOutras.Rows = 0
        trgPessoaOutras.Refresh(0)

        trgPessoaClientes.Enabled = False
        ReDim locPessoaClientes(0)
        trgPessoaClientes.Rows = 0
        trgPessoaClientes.Refresh(0)

        trgCertidao.Enabled = False
        ReDim locCertidao(0)
        trgCertidao.Rows = 0
        trgCertidao.Refresh(0)

        trgCustasProcesso.Enabled = False
        ReDim locCustas(0)
        trgCustasProcesso.Rows = 0
        trgCustasProcesso.Refresh(0)

        ' Printing is disabled as part of the reset.
        sbbButtonBar.ButtonEnabled("Imprime") = False

        ' The SAJ frame is shown only when funPossuiIntegracaoSAJ returns True.
        frmSAJ.Visible = funPossuiIntegracaoSAJ()

        Exit Sub

TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2 'Erro
                supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    ''' <summary>
    ''' Before the form closes it deletes the user's temporary attachment copies. They are named
    ''' "Temp" plus the user code padded to five digits, plus "Anexo." and any extension; user 42
    ''' gives "Temp00042Anexo.*".
    ''' </summary>
    Private Sub Form_QueryUnload(ByRef Cancel As Short, ByRef UnloadMode As Short)

        On Error GoTo tratarErro

        ' Dir6 returns an empty string when no file matches, so Kill is called only when at least
        ' one copy exists.
        If Dir6("Temp" & Format6(glbCdUsuario, "00000") & "Anexo." & "*", FileAttribute.Normal) <> "" Then

            Kill("Temp" & Format6(glbCdUsuario, "00000") & "Anexo." & "*")

        End If

        Exit Sub
tratarErro:
        ' Kill fails while a matching file is still open in another program, so any error here is
        ' reported as open attachments.
        supSMsgBox("Feche o(s) arquivo(s) aberto(s) que estão anexado(s) ao processo antes de fechar a tela Anexa documentos! ", vbOKOnly)

        Exit Sub

    End Sub

    ''' <summary>
    ''' Opens the area lookup. The code chosen there comes back in glbItemSelect, and an empty value
    ''' means nothing was chosen.
    ''' </summary>
    Private Sub mskCdArea_ClickButton() Handles mskCdArea.ButtonClick

        On Error GoTo TrataErro

        'Chama consulta de tabela que traz relação de Áreas
        Screen6.MousePointer = vbHourglass
        funConsultaTabela("Area")

        If Not String.IsNullOrEmpty(glbItemSelect) Then

            mskCdArea.Text = glbItemSelect

        Else

            ' No choice was made, so focus goes back to the field and the handler ends.
            supVoltaCampo(mskCdArea)
            Exit Sub

        End If

        If mskCdArea.Text <> "" Then

            supVoltaCampo(mskCdArea)

            ' Sending TAB moves focus off the field, which fires mskCdArea_Leave to fill in the
            ' area description.
            modRotinas.SendKeys("{TAB}")

        End If

        Screen6.MousePointer = vbDefault

        Exit Sub

TrataErro:

        Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)

            Case 1
                Resume

            Case 2 'Erro
                supLimpaForm(Me)
                Exit Sub

        End Select

    End Sub

    ''' <summary>
    ''' Turns the typed area code into its description in lblArea. An empty description means the
    ''' code isn't registered.
    ''' </summary>
    Private Sub mskCdArea_Leave() Handles mskCdArea.Leave

        On Error GoTo TrataErro

        ' If supValidaCampo returns False, no lookup is done and the label keeps its old text.
        If supValidaCampo(mskCdArea) = False Then Exit Sub

        If mskCdArea.Text <> "" Then

            lblArea.Caption = ProcuraArea(mskCdArea.Text)

            'Mensagem de erro se o campo for vazio
            If lblArea.Caption = "" Then

                supSMsgBox("Área não cadastrada!", vbOKOnly)
                supVoltaCampo(mskCdArea)

                Exit Sub

            End If

        Else

            ' A cleared code also clears the description, so the label never shows an area for an
            ' empty field.
            lblArea.Caption = ""

        End If

        Exit Sub

TrataErro:

        Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)

            Case 1
                Resume

            Case 2 'Erro
                supLimpaForm(Me)
                Exit Sub

        End Select

    End Sub

    ''' <summary>
    ''' The subject lookup is scoped by area and action type, so both must be filled before it
    ''' opens.
    ''' </summary>
    Private Sub mskcdAssunto_ClickButton() Handles mskcdAssunto.ButtonClick

        On Error GoTo TrataErro

        'Verifica se os campos Area e Tipo de Ação foram preenchidos
        If supCampoPreenchido(mskCdArea) = False Then Exit Sub

        'Verifica se os campos Area e Tipo de Ação foram preenchidos
        If supCampoPreenchido(mskCdTipoAcao) = False Then Exit Sub

        'Chama consulta de tabela que traz relação de Assuntos. Passa a área e o tipo de ação como parâmetro
        DoEvents6()
        Screen6.MousePointer = vbHourglass
        ' glbItemSelect carries the input as well as the result: area and action type are joined
        ' by "@", so area 3 and type 12 give "3@12". The lookup then replaces the value with the
        ' chosen subject code.
        glbItemSelect = mskCdArea.Text & "@" & mskCdTipoAcao.Text
        funConsultaTabela("Assunto")

        If glbItemSelect <> VB6VariantMethods.Null6 Or glbItemSelect <> "" Then

            mskcdAssunto.Text = glbItemSelect

        Else

            supVoltaCampo(mskcdAssunto)

            Exit Sub

        End If

        supVoltaCampo(mskcdAssunto)

        If mskcdAssunto.Text <> "" Then

            modRotinas.SendKeys("{TAB}")

        End If

        Screen6.MousePointer = vbDefault

        Exit Sub

TrataErro:

        Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)

            Case 1
                Resume

            Case 2 'Erro
                supLimpaForm(Me)
                Exit Sub

        End Select

    End Sub

    ''' <summary>
    ''' Subjects are looked up by area, action type and subject code together, so all three fields
    ''' are validated first.
    ''' </summary>
    Private Sub mskcdAssunto_Leave() Handles mskcdAssunto.Leave

        On Error GoTo TrataErro

        If supValidaCampo(mskCdArea) = False Then Exit Sub

        If supValidaCampo(mskCdTipoAcao) = False Then Exit Sub

        If supValidaCampo(mskcdAssunto) = False Then Exit Sub

        'Verifica se um assunto foi digitado
        If mskcdAssunto.Text <> "" Then

            'Exige o preenchimento da área para pesquisa
            If mskCdArea.Text = "" Then

                ' A subject needs its area: when the area is blank the subject is cleared and the
                ' user is asked to fill in the area.
                mskcdAssunto.Text = ""

                If supCampoPreenchido(mskCdArea) = False Then Exit Sub

            End If

            If mskCdTipoAcao.Text = "" Then

                mskcdAssunto.Text = ""

                If supCampoPreenchido(mskCdTipoAcao) = False Then Exit Sub

            Else

                ' Area and action type are both present, so the lookup at ConsultaAssunto runs.
                GoTo ConsultaAssunto

            End If

        Else

            ' An empty subject only clears the description; the code then falls through to
            ' ConsultaAssunto, where the empty text skips the lookup.
            lblAssunto.Caption = ""

        End If

ConsultaAssunto:

        If mskcdAssunto.Text <> "" Then

            ' An empty result means that combination of area, action type and subject isn't
            ' registered.
            lblAssunto.Caption = ProcuraAssunto(mskCdArea.Text, mskCdTipoAcao.Text, mskcdAssunto.Text)

            'Mensagem de erro se o campo for vazio
            If lblAssunto.Caption = "" Then

                supSMsgBox("Assunto não cadastrado!", vbOKOnly)
                supVoltaCampo(mskcdAssunto)

            End If

        End If

Sair:

        Exit Sub

TrataErro:

        Screen6.MousePointer = vbDefault

        Select Case supVerificaErro(Err)

            Case 1
                Resume

            Case 2 'Erro
                supLimpaForm(Me)
                Exit Sub

        End Select

    End Sub

End Class
