' Lets the user pick certidões and set the parameters for generating processes from them, on a
' form with three panels: query arguments, selected certidões and generation settings. Form_Load
' first checks that ParametroSistema has a row with the four required execução fiscal codes and
' unloads the form if any is missing. It then fills the combos, tab captions and person-type list,
' and calls Limpa_Form to reset everything. The trgCertidao grid reads its cells from locCertidao
' through trgCertidao_Fetch. Lookup buttons pass data to and from funConsultaTabela through the
' shared glbItemSelect. In every handler that has TrataErro, a supVerificaErro result of 1 retries
' the failing statement and 2 clears the form.
Imports LannoLia
Imports VBLibrary
Imports VBLibrary.VBRUN.MousePointerConstants
Imports VisualBasic6_Support

Partial Friend Class frmGeracaoProcLote
    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Form-level counter shared as the loop variable by cmdMarcaDesmarca_Click and Form_Load, so
    ''' each loop overwrites whatever value the other left.
    ''' </summary>
    Dim locContador As Short
    ''' <summary>
    ''' One entry per trgCertidao row, addressed from 1 to trgCertidao.Rows; Limpa_Form shrinks it
    ''' to element 0 alone while the grid has zero rows.
    ''' </summary>
    Dim locCertidao() As typGeraProcessoLote
    ''' <summary>
    ''' Reset to a single element by Limpa_Form.
    ''' </summary>
    Dim locCertBloqueada() As typCertidoesBloqueadas
    ''' <summary>
    ''' Captions of the three tabs, stored at indexes 1 to 3 by Form_Load; index 0 is left empty.
    ''' </summary>
    Dim locTabItens() As String
    ''' <summary>
    ''' Filled once in Form_Load from ProcuraUFMunicipioPadrao.
    ''' </summary>
    Dim locSGUFMunicipio As String
    ''' <summary>
    ''' Backing rows for trgPessoaOutras; grid Rows is kept equal to UBound, so usable entries start
    ''' at index 1.
    ''' </summary>
    Dim locProcesso_PessoaOutras() As typProcesso_Pessoa
    ''' <summary>
    ''' Set back to False by Limpa_Form.
    ''' </summary>
    Dim locGerouLOG As Boolean
    ''' <summary>
    ''' Both tab indexes are zeroed together at the end of Limpa_Form.
    ''' </summary>
    Dim glfTabIndex As Short
    Dim glfLastTabIndex As Short
    ''' <summary>
    ''' Limpa_Form defaults optAgrupaCertidoes to item 0 and optOrigem to item 2.
    ''' </summary>
    Public optAgrupaCertidoes As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)
    Public optOrigem As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)

 
    ''' <summary>
    ''' The button caption doubles as the toggle state, so the caption strings here must match
    ''' exactly, including the &amp; accelerator.
    ''' </summary>
    Private Sub cmdMarcaDesmarca_Click() Handles cmdMarcaDesmarca.Click
        Dim lcont As Short

        On Error GoTo TrataErro

        If cmdMarcaDesmarca.Caption = "Marcar &Todas as Certidões" Then
            Screen6.MousePointer = vbHourglass
            ' Every row is marked first, and blocked rows are then unmarked and counted; with 10
            ' rows of which 2 are blocked, 8 end up selected and one warning is shown.
            For locContador = 1 To trgCertidao.Rows
                locCertidao(locContador).inSelecionado = True
                If locCertidao(locContador).inbloqueada Then
                    locCertidao(locContador).inSelecionado = False
                    lcont = lcont + 1
                End If
            Next
            ' The warning is shown once, after the loop, not once per blocked row.
            If lcont > 0 Then
                supSMsgBox("Atenção: Existem certidões compostas por débitos relativos a cadastros diferentes. As mesmas não serão marcadas, pois não podem ser gerados processos com o tipo de agrupamento selecionado!", vbExclamation)
            End If

            cmdMarcaDesmarca.Caption = "Desmarcar &Todas as Certidões"
        Else
            Screen6.MousePointer = vbHourglass
            For locContador = 1 To trgCertidao.Rows
                locCertidao(locContador).inSelecionado = False
            Next
            cmdMarcaDesmarca.Caption = "Marcar &Todas as Certidões"
        End If
        ' The grid only repaints its selection column after Refresh, because cell values come from
        ' trgCertidao_Fetch.
        Call trgCertidao.Refresh(0)
        Screen6.MousePointer = vbDefault

        Exit Sub

' Result 1 retries the failing statement, 2 clears the form, and any other value leaves the Sub
' silently.
TrataErro:
        Select Case supVerificaErro(Err)
            Case 1 ' retorno padrao
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Grows the array by one while keeping earlier rows, then sets the grid row count to the new
    ''' upper bound; going from UBound 0 to 1 shows exactly one row.
    ''' </summary>
    Private Sub IncluiNovaLinhaPessoaOutras()

        On Error GoTo TrataErro

        ReDim Preserve locProcesso_PessoaOutras(UBound(locProcesso_PessoaOutras) + 1)
        trgPessoaOutras.Rows = UBound(locProcesso_PessoaOutras)

        Exit Sub

TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1 ' retorno padrao
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub Form_Load()
        Dim Rst As DAORecordset
        Dim RstTp As DAORecordset

        On Error GoTo TrataErro

        Call subPoeHelpContexIdObjetos(Me)
        Call supTornaLabelTransparente(Me)

        Screen6.MousePointer = vbHourglass

        Call supAtribuiPermissaoBotoes(Me)
        ' Centers the form inside the client area of mdiPrincipal.
        Me.Top = ((mdiPrincipal.ScaleHeight / 2) - (Me.Height / 2))
        Me.Left = ((mdiPrincipal.ScaleWidth / 2) - (Me.Width / 2))

        'carrega combos

        'procura área da execução fiscal
        glbSQL = "Select * from ParametroSistema"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, Rst) Then
            Screen6.MousePointer = vbDefault
            Exit Sub
        End If

        ' An empty parameter table and each null code below each close the recordset, restore the
        ' cursor and unload the form; the checks run in order, so only the first missing code is
        ' reported.
        If Rst.EOF Then
            Call supSMsgBox("O sistema não está customizado!", vbExclamation)
            Rst.Close()
            Screen6.MousePointer = vbDefault
            VB6Methods.Unload6(Me)
            Exit Sub
        Else
            If IsNull(Rst.Item("cdAreaExecucaoFiscal")) Then
                Call supSMsgBox("O código da Área de Execução Fiscal não foi Customizado!", vbExclamation)
                Rst.Close()
                Screen6.MousePointer = vbDefault
                VB6Methods.Unload6(Me)
                Exit Sub
            End If

            If IsNull(Rst.Item("cdTipoAcaoExecucaoFiscal")) Then
                Call supSMsgBox("O código do Tipo de Ação de Execução Fiscal não foi Customizado!", vbExclamation)
                Rst.Close()
                Screen6.MousePointer = vbDefault
                VB6Methods.Unload6(Me)
                Exit Sub
            End If

            If IsNull(Rst.Item("cdAssuntoExecucaoFiscal")) Then
                Call supSMsgBox("O código do Assunto de Execução Fiscal não foi Customizado!", vbExclamation)
                Rst.Close()
                Screen6.MousePointer = vbDefault
                VB6Methods.Unload6(Me)
                Exit Sub
            End If

            If IsNull(Rst.Item("cdPessoaAutorPadrao")) Then
                Call supSMsgBox("O Autor Padrão não foi Customizado!", vbExclamation)
                Rst.Close()
                Screen6.MousePointer = vbDefault
                VB6Methods.Unload6(Me)
                Exit Sub
            End If
        End If
        Rst.Close()

        locSGUFMunicipio = ProcuraUFMunicipioPadrao()

        picArgumentos.BorderStyle = 0
        picCertidoes.BorderStyle = 0
        picGeracao.BorderStyle = 0

        'carrega combos ...
        cmbInNatureza.AddItem("Administrativo", -1)
        ' Index 0 is Administrativo and 1 is Judicial; Limpa_Form selects ListIndex 1, so changing
        ' this order changes the default nature.
        cmbInNatureza.AddItem("Judicial", -1)

        ' Limpa_Form selects ListIndex 2 here, which is Ordinário.
        cmbTipoProcedimento.AddItem("Cautelar", -1)
        cmbTipoProcedimento.AddItem("Especial", -1)
        cmbTipoProcedimento.AddItem("Ordinário", -1)
        cmbTipoProcedimento.AddItem("Rito Sumário", -1)

        'fim - carrega combos ...

        ReDim locTabItens(3)

        ' Captions sit at 1 to 3, matching the three panels picArgumentos, picCertidoes and
        ' picGeracao.
        locTabItens(1) = "Argumentos de &Consulta"
        locTabItens(2) = "Certidões &Selecionadas"
        locTabItens(3) = "Geração de &Processos"

        ' Must run after the combos are filled, because Limpa_Form sets their ListIndex.
        Call Limpa_Form()

        'inibição de colunas
        trgCertidao.ColumnCellAttrs(2) = True
        trgCertidao.ColumnCellAttrs(3) = True
        trgCertidao.ColumnCellAttrs(4) = True
        trgCertidao.ColumnCellAttrs(5) = True
        trgCertidao.ColumnCellAttrs(6) = True
        trgCertidao.ColumnCellAttrs(7) = True

        ' Column 3 of trgPessoaOutras takes its choices from the value list filled below from
        ' TipoPessoa.
        trgPessoaOutras.Editable = True

        trgPessoaOutras.VListColumn = 3
        trgPessoaOutras.VListStyle = 17

        glbSQL = "SELECT * from TipoPessoa "
        ' Leaves person types 1, 2, 14 and 15 out of the choices for the other-persons grid and
        ' sorts the rest by description.
        glbSQL = glbSQL & " WHERE (inTipoPessoa <> " & 1
        glbSQL = glbSQL & " AND inTipoPessoa <> " & 2
        glbSQL = glbSQL & " AND inTipoPessoa <> " & 14
        glbSQL = glbSQL & " AND inTipoPessoa <> " & 15
        glbSQL = glbSQL & ") ORDER BY dsTipoPessoa "

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, RstTp) Then
            Screen6.MousePointer = vbDefault
            Exit Sub
        End If

        ' Value-list positions start at 1, each pairing the stored inTipoPessoa code with its
        ' description shown in column 3.
        For locContador = 1 To RstTp.RecordCount
            trgPessoaOutras.VListData(locContador) = RstTp.Item("inTipoPessoa").Value
            trgPessoaOutras.VListText(locContador) = RstTp.Item("dsTipoPessoa").Value
            RstTp.MoveNext()
        Next

        RstTp.Close()

        Screen6.MousePointer = vbDefault

        Exit Sub

TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1 ' retorno padrao
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)
    End Sub

    ''' <summary>
    ''' Puts every filter, parameter field, grid and backing array back to its starting state,
    ''' re-enables the form and shows only the arguments panel.
    ''' </summary>
    Private Sub Limpa_Form()

        On Error GoTo TrataErro

        Me.Enabled = True
        mskAnoCertidao.Text = ""
        mskNrCertidaoIni.Text = ""
        mskNrCertidaoFin.Text = ""
        mskDtEmissaoIni.Text = ""
        mskDtEmissaoFin.Text = ""
        mskCdPessoa.Text = ""
        mskvlCertidaoIni.Text = ""
        mskvlCertidaoFin.Text = ""

        optOrigem.Item(2).Value = 1

        mskArea.Text = ""
        mskTipoAcao.Text = ""
        mskAssunto.Text = ""
        mskcdOrgao.Text = ""
        lblOrgao.Caption = ""

        'natureza
        cmbInNatureza.ListIndex = 1

        'procedimento
        cmbTipoProcedimento.ListIndex = 2

        'Agrupar cada certidão em um processo próprio
        optAgrupaCertidoes(0).Value = 1

        mskdsObservacao.Text = ""

        lblNmPessoa.Caption = ""

        prgBarra.Value = 0

        mskContrGlobal.Text = ""
        lblNmContrGlobal.Caption = ""

        picArgumentos.Visible = True
        picCertidoes.Visible = False
        picGeracao.Visible = False

        ' Setting the grid to zero rows together with ReDim locCertidao(0) keeps trgCertidao_Fetch
        ' from asking for rows the array lacks.
        trgCertidao.Rows = 0

        ReDim locCertidao(0)
        ReDim locCertBloqueada(0)

        ' The other-persons grid starts disabled and empty, with Rows and UBound both 0, which is
        ' the starting point IncluiNovaLinhaPessoaOutras expects.
        trgPessoaOutras.Enabled = False
        ReDim locProcesso_PessoaOutras(0)
        trgPessoaOutras.Rows = 0

        Call trgPessoaOutras.Refresh(0)

        locGerouLOG = False

        ' Runs after the area, action type and subject fields are blanked, so anything it writes
        ' into the form stays in place.
        Call subMostraDadosParametroSistema()

        PicTabs.Tab = 0
        PicTabs.Tag = "#LIMPA#"
        PicTabs.Tab = 0

        glfTabIndex = 0
        glfLastTabIndex = 0
        Exit Sub
TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1 ' retorno padrao
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Copies a non-empty lookup result into the field, and the Tab keystroke moves focus on so
    ''' mskContrGlobal_Leave validates it.
    ''' </summary>
    Private Sub mskContrGlobal_ClickButton() Handles mskContrGlobal.ButtonClick

        On Error GoTo TrataErro

        Call funConsultaTabela("ContribuinteGlobal")

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskContrGlobal.Text = glbItemSelect
            Call SendKeys("{Tab}", False)
        End If

        Screen6.MousePointer = vbDefault

        Exit Sub

TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1 ' retorno padrao
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskContrGlobal_Leave() Handles mskContrGlobal.Leave

        On Error GoTo TrataErro

        If Not supValidaCampo(mskContrGlobal) Then Exit Sub

        If mskContrGlobal.Text <> "" Then

            ' An empty name back from ProcuraContribuinteGlobal is taken as not found, and focus
            ' returns to the field.
            lblNmContrGlobal.Caption = ProcuraContribuinteGlobal(mskContrGlobal.Text)

            If lblNmContrGlobal.Caption = "" Then
                Call supSMsgBox("Contribuinte Global não cadastrado!", 48)
                Call supVoltaCampo(mskContrGlobal)
            End If
        End If

        Exit Sub

TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1 ' retorno padrao
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub
    ''' <summary>
    ''' Blank or space-only dates are skipped; only typed values are validated.
    ''' </summary>
    Private Sub mskDtEmissaoFin_Leave() Handles mskDtEmissaoFin.Leave

        If Trim(mskDtEmissaoFin.Text) <> "" Then
            Call supValidaData(mskDtEmissaoFin, mskDtEmissaoFin)
        End If

    End Sub

    Private Sub mskDtEmissaoIni_Leave() Handles mskDtEmissaoIni.Leave

        If Trim(mskDtEmissaoIni.Text) <> "" Then
            Call supValidaData(mskDtEmissaoIni, mskDtEmissaoIni)
        End If

    End Sub

    Private Sub Picture1_Click()

    End Sub

    ''' <summary>
    ''' Fires for a click in any column; a blocked row is forced back to unselected and repainted,
    ''' so it can never stay marked.
    ''' </summary>
    Private Sub trgCertidao_ClickExt(ByVal Row As Integer, ByVal col As Short, ByVal Botao As Short) Handles trgCertidao.ClickExt
        If locCertidao(Row).inbloqueada Then
            Call supSMsgBox("Não é permitida a geração de processo para esta certidão! O tipo de agrupamento selecionado é incompatível com a mesma, pois a certidão é composta por débitos relativos a cadastros diferentes!", 48)
            locCertidao(Row).inSelecionado = False
            Call trgCertidao.Refresh(0)
        End If
    End Sub

    ''' <summary>
    ''' The grid pulls each cell on demand; Row indexes locCertidao directly, and each field is
    ''' converted to the String the grid shows, so column 1 holds the selection flag as text.
    ''' </summary>
    Private Sub trgCertidao_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgCertidao.Fetch
        On Error GoTo Trata_Erro

        Select Case col

            Case 1 ' col Seleciona
                Value = locCertidao(Row).inSelecionado

            Case 2 'Ano Certidão
                Value = locCertidao(Row).AnoCertidao

            Case 3 'Certidão
                Value = locCertidao(Row).nrCertidao

            Case 4 'Data Certidao
                Value = locCertidao(Row).dtCertidao

            Case 5 'Cadastro
                Value = locCertidao(Row).nrCadastro

            Case 6 'cód Pessoa
                Value = locCertidao(Row).cdPessoa

            Case 7 ' nm Pessoa 
                Value = locCertidao(Row).nmPessoa

            Case 8 'Valor Original
                Value = locCertidao(Row).vlCertidaoOriginal

            Case 9 ' Valor da Certidão
                Value = locCertidao(Row).vlCertidao

        End Select
        Exit Sub
Trata_Erro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'Retorno padrão
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' An empty lookup result returns focus to the field and stops; a chosen area is written in,
    ''' then Tab moves focus on so the field's Leave handling runs.
    ''' </summary>
    Private Sub mskArea_ClickButton() Handles mskArea.ButtonClick

        On Error GoTo TrataErro

        Screen6.MousePointer = vbHourglass

        Call funConsultaTabela("Area")

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskArea.Text = glbItemSelect
        Else
            Call supVoltaCampo(mskArea)
            Screen6.MousePointer = vbDefault
            Exit Sub
        End If

        If mskArea.Text <> "" Then
            Call supVoltaCampo(mskArea)
            Call SendKeys("{TAB}", False)
        End If

        Screen6.MousePointer = vbDefault

        Exit Sub

TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1 '  retorno padrao
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskAssunto_ClickButton() Handles mskAssunto.ButtonClick

        On Error GoTo TrataErro

        Screen6.MousePointer = vbHourglass

        ' glbItemSelect carries the lookup filter in: area 3 and action type 7 give "3@7".
        ' funConsultaTabela then replaces it with the chosen subject.
        glbItemSelect = mskArea.Text & "@" & mskTipoAcao.Text

        Call funConsultaTabela("Assunto")

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskAssunto.Text = glbItemSelect
        Else
            Call supVoltaCampo(mskAssunto)
            Screen6.MousePointer = vbDefault
            Exit Sub
        End If

        Call supVoltaCampo(mskAssunto)

        If mskAssunto.Text <> "" Then
            Call SendKeys("{TAB}", False)
        End If

        Screen6.MousePointer = vbDefault

        Exit Sub

TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1 '  retorno padrao
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskAssunto_Leave() Handles mskAssunto.Leave

        On Error GoTo TrataErro

        If Not supValidaCampo(mskAssunto) Then Exit Sub

        ' A blank subject only clears its label; a filled one is looked up under the current area
        ' and action type, so it depends on those two fields.
        If supCampoPreenchido(mskAssunto) = False Then
            lblAssunto.Caption = ""
            Exit Sub
        Else
            lblAssunto.Caption = ProcuraAssunto(mskArea.Text, mskTipoAcao.Text, mskAssunto.Text)

            If lblAssunto.Caption = "" Then
                Call supSMsgBox("Assunto não cadastrado!", 48)
                Call supVoltaCampo(mskAssunto)
            End If
        End If

        Exit Sub

TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1 '  retorno padrao
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskcdPessoa_ClickButton() Handles mskCdPessoa.ButtonClick

        On Error GoTo TrataErro

        ' A non-empty lookup result is written in, and Tab moves focus on so mskcdPessoa_Leave
        ' resolves the name.
        Call funConsultaTabela("Pessoa")

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskCdPessoa.Text = glbItemSelect
            Call SendKeys("{Tab}", False)
        End If

        Screen6.MousePointer = vbDefault

        Exit Sub

TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1 ' retorno padrao
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub
    ''' <summary>
    ''' Text longer than 7 characters is treated as a CPF/CNPJ and turned into a person code first;
    ''' shorter text is used as the person code directly.
    ''' </summary>
    Private Sub mskcdPessoa_Leave() Handles mskCdPessoa.Leave

        Dim rstPessoa As DAORecordset

        On Error GoTo TrataErro

        If Not supValidaCampo(mskCdPessoa) Then Exit Sub

        lblNmPessoa.Caption = ""

        If mskCdPessoa.Text <> "" Then
            If Len(mskCdPessoa.Text) > 7 Then
                ' The pattern matches any text containing a non-digit, so only all-digit values
                ' reach the nrCnpjCpf query below.
                If mskCdPessoa.Text Like "*[!0-9]*" Then
                    Call supSMsgBox("CPF/CNPJ não encontrado!", vbExclamation)
                    Call supVoltaCampo(mskCdPessoa)
                    Exit Sub
                End If
                glbSQL = "SELECT cdPessoa FROM Pessoa WHERE " & _
                         "nrCnpjCpf = " & mskCdPessoa.Text
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, rstPessoa) Then
                    Screen6.MousePointer = vbDefault
                    Exit Sub
                End If

                If Not rstPessoa.EOF Then
                    ' Several people share the document number, so the Pessoa_CPFCNPJ lookup,
                    ' filtered by glbItemSelect, lets the user choose one; with no choice the
                    ' field keeps the typed number.
                    If rstPessoa.RecordCount > 1 Then
                        rstPessoa.Close()
                        glbItemSelect = mskCdPessoa.Text
                        Call funConsultaTabela("Pessoa_CPFCNPJ")
                        If Not String.IsNullOrEmpty(glbItemSelect) Then
                            mskCdPessoa.Text = glbItemSelect
                        End If
                    Else
                        ' A single match replaces the typed CPF/CNPJ with that person's cdPessoa,
                        ' e.g. an 11-digit number becomes its person code.
                        mskCdPessoa.Text = rstPessoa.Item("cdPessoa").Value
                        rstPessoa.Close()
                    End If
                Else
                    rstPessoa.Close()
                    Call supSMsgBox("CPF/CNPJ não encontrado!", vbExclamation)
                    Call supVoltaCampo(mskCdPessoa)
                    Exit Sub
                End If
            End If

            ' An empty name for a non-empty code means the person is not registered, and focus
            ' returns to the field.
            lblNmPessoa.Caption = ProcuraPessoa(mskCdPessoa.Text)
            If lblNmPessoa.Caption = "" And mskCdPessoa.Text <> "" Then
                Call supSMsgBox("Pessoa não cadastrada!", 48)
                Call supVoltaCampo(mskCdPessoa)
            End If
        Else
            lblNmPessoa.Caption = ""
        End If

        Exit Sub

TrataErro:
        Screen6.MousePointer = vbDefault
        Select Case supVerificaErro(Err)
            Case 1 'retorno padrao
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub
End Class
