Imports Torravo
Imports LannoLia
Imports VBLibrary
Imports VBLibrary.VBRUN
Imports VisualBasic6_Support

Partial Friend Class frmRelacaoProcessos
    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Spreadsheet row where the next SAJ line is written; supXLSPulaLinha is given it to step to
    ''' the following row.
    ''' </summary>
    Private locLinha As Integer

    ''' <summary>
    ''' Its current row's cdProcesso selects which SAJ entries are printed, so it must be positioned
    ''' on a row before subImprimeInformacoesSAJ runs.
    ''' </summary>
    Private snpProcesso As VBLibrary.DAORecordset


    ''' <summary>
    ''' Prints one row per petition or intimation of the current process. The rows come from
    ''' Andamento joined to the petition and tipo-diversa tables. Both joins are INNER, so an act of
    ''' type 6 or 7 appears only if it has matching rows in both tables.
    ''' </summary>
    Private Sub subImprimeInformacoesSAJ()

        Dim rsTeste As VBLibrary.DAORecordset

        glbSQL = "SELECT SPI.dtHoraProtocolo, SPI.dsProtocolo, ADT.inTipoAto, ADT.dtInicioFase, STD.nmTipoDiversa "
        glbSQL = glbSQL & "      FROM Andamento ADT "
        glbSQL = glbSQL & "INNER JOIN saj_PetIntermediaria SPI"
        glbSQL = glbSQL & "        ON SPI.cdprocesso =  ADT.cdProcesso"
        glbSQL = glbSQL & "       AND SPI.nrSequenciaDoc =  ADT.nrSequencia "
        glbSQL = glbSQL & "INNER JOIN SAJ_TipoDiversa STD "
        glbSQL = glbSQL & "        ON STD.cdTipoDiversa = SPI.cdTipoDiversa"

        ' Val turns the code into a bare number for the SQL text, for example "00123" gives 123;
        ' text not starting with digits gives 0.
        glbSQL = glbSQL & " WHERE ADT.cdProcesso = " & Val(snpProcesso("cdProcesso").Value)

        glbSQL = glbSQL & "   AND ADT.inTipoAto in (6,7) "
        ' If the query cannot be opened, nothing is written and locLinha is left unchanged.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rsTeste) Then
            Exit Sub
        End If

        ' With no entries the method leaves before the trailing blank line, so no empty gap is
        ' added to the sheet.
        If rsTeste.EOF Then
            rsTeste.Close()
            Exit Sub
        End If

        While Not rsTeste.EOF

            ' Columns 1 to 7 of the current row are painted blue first, so columns not written
            ' below still share the row colour.
            supXLSPintaCelulas(locLinha, 1, locLinha, 7, enuIndiceCores.AZUL, 0)

            ' Type 6 fills the label, protocol time (col 3), tipo-diversa name (col 4) and
            ' protocol text (col 7, white). Type 7 fills only the label and the phase start date
            ' (col 3, white background).
            Select Case rsTeste("inTipoAto").Value
                Case 6
                    supXLSImprimeCelula("Petição Intermediaria", locLinha, 1, "E", 8, 0, "", enuIndiceCores.BRANCO, enuIndiceCores.AZUL, "", 0, "", False, 0)
                    supXLSImprimeCelula(rsTeste("dtHoraProtocolo"), locLinha, 3, "E", 8, 0, "", enuIndiceCores.BRANCO, enuIndiceCores.AZUL, "", XL_FORMATO.XL_DATA_HORA, "", False, 0)
                    supXLSImprimeCelula(rsTeste("nmTipoDiversa"), locLinha, 4, "E", 8, 0, "", enuIndiceCores.BRANCO, enuIndiceCores.AZUL, "", 0, "", False, 0)
                    supXLSImprimeCelula(rsTeste("dsProtocolo"), locLinha, 7, "E", 8, 0, "", enuIndiceCores.BRANCO, enuIndiceCores.BRANCO, "", 0, "", False, 0)

                Case 7
                    supXLSImprimeCelula("Intimação", locLinha, 1, "E", 8, 0, "", enuIndiceCores.BRANCO, enuIndiceCores.AZUL, "", 0, "", False, 0)
                    supXLSImprimeCelula(rsTeste("dtinicioFase"), locLinha, 3, "E", 8, 0, "", enuIndiceCores.BRANCO, enuIndiceCores.BRANCO, "", XL_FORMATO.XL_DATA_HORA, "", False, 0)

            End Select

            supXLSPulaLinha(1, locLinha)

            rsTeste.MoveNext()
        End While

        ' Adds one blank row after the block to separate it from whatever is printed next.
        supXLSPulaLinha(1, locLinha)

        rsTeste.Close()

    End Sub


    ''' <summary>
    ''' Clear button: resets the fields and puts focus back on the area code, the first filter.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

        On Error GoTo Trata_Erro

        Call Limpa_Form()

        Call supVoltaCampo(mskCdArea)

        Exit Sub

' Shared handler pattern: the pointer is restored, then a result of 1 from supVerificaErro retries
' the failing statement with Resume, and 2 clears the whole form. Any other result just leaves the
' routine.
Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Prepares the form: centres it in the main window and fills the combos, each starting with a
    ''' blank item. It places the number fields by the default state and clears the fields.
    ''' </summary>
    Private Sub Form_Load()
        Dim locCidade As String

        On Error GoTo Trata_Erro

        Call subPoeHelpContexIdObjetos(Me)

        Call supTornaLabelTransparente(Me)

        Call supAtribuiPermissaoBotoes(Me)

        ' Centring example: ScaleHeight 6000 and Height 2000 give Top = 3000 - 1000 = 2000.
        Top = (mdiPrincipal.ScaleHeight / 2) - (Height / 2)

        Left = (mdiPrincipal.ScaleWidth / 2) - (Width / 2)

        cmbInNatureza.AddItem("", -1)
        cmbInNatureza.AddItem("Administrativo", -1)
        cmbInNatureza.AddItem("Judicial", -1)

        cmbTipoProcedimento.AddItem("", -1)
        cmbTipoProcedimento.AddItem("Cautelar", -1)
        cmbTipoProcedimento.AddItem("Especial", -1)
        cmbTipoProcedimento.AddItem("Ordinário", -1)
        cmbTipoProcedimento.AddItem("Rito Sumário", -1)

        cmbSituacaoProcesso.AddItem("", -1)
        cmbSituacaoProcesso.AddItem("Ativo", -1)
        cmbSituacaoProcesso.AddItem("Baixado", -1)

        cmbSituacaoEnvio.AddItem("", -1)
        cmbSituacaoEnvio.AddItem("Aceito", -1)
        cmbSituacaoEnvio.AddItem("Rejeitado", -1)

        locCidade = ProcuraUFMunicipioPadrao()

        ' With "SP" as the default state the year field stays visible and the number fields sit
        ' beside it; otherwise the year field is hidden and the number fields are moved.
        If locCidade = "SP" Then
            mskNrProcInicial.Top = 210
            mskNrProcInicial.Left = 885
            mskNrProcFinal.Top = 540
            mskNrProcFinal.Left = 945
        Else
            mskAnoProcesso.Visible = False
            mskNrProcInicial.Top = 345
            mskNrProcInicial.Left = 315
            mskNrProcFinal.Left = 390
            mskNrProcFinal.Top = 720
        End If

        ' Clearing comes last, after the combos are filled, so the form opens with every filter in
        ' its empty state.
        Call Limpa_Form()

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub


    ''' <summary>
    ''' Does nothing; Cancel is left untouched, so unloading goes ahead.
    ''' </summary>
    Private Sub Form_Unload(ByRef Cancel As Short)

    End Sub

    ''' <summary>
    ''' Opens the area list. An empty choice restores the pointer and focus and stops there; a
    ''' chosen code is written into the field.
    ''' </summary>
    Private Sub mskCdArea_ClickButton() Handles mskCdArea.ButtonClick

        On Error GoTo Trata_Erro

        Screen6.MousePointer = MousePointerConstants.vbHourglass

        Call funConsultaTabela("Area")

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskCdArea.Text = glbItemSelect
        Else
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Call supVoltaCampo(mskCdArea)
            Exit Sub
        End If

        If mskCdArea.Text <> "" Then
            Call supVoltaCampo(mskCdArea)
            ' The TAB moves focus away, which fires mskCdArea_Leave and validates the chosen code.
            Call SendKeys("{TAB}", False)
        End If

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    Private Sub mskCdArea_Leave() Handles mskCdArea.Leave

        On Error GoTo Trata_Erro

        If Not supValidaCampo(mskCdArea) Then
            Exit Sub
        End If

        lblArea.Caption = ProcuraArea(mskCdArea.Text)

        If mskCdArea.Text = "" Then
            lblArea.Caption = "Todos"
        Else
            If lblArea.Caption = "" Then
                Call supSMsgBox("Área não cadastrada!", 48)
                Call supVoltaCampo(mskCdArea)
                Exit Sub
            End If
        End If

        ' Printing is enabled only after the area passes this check, including the empty case.
        Me.sbbButtonBar.ButtonEnabled("Imprime") = True

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub


    ''' <summary>
    ''' The subject list depends on both area and action type, so it opens only when both are
    ''' filled.
    ''' </summary>
    Private Sub mskcdAssunto_ClickButton() Handles mskcdAssunto.ButtonClick

        On Error GoTo Trata_Erro

        If Not supCampoPreenchido(mskCdArea) Then
            lblArea.Caption = ""
            lblTipoAcao.Caption = ""
            Exit Sub
        End If

        If Not supCampoPreenchido(mskCdTipoAcao) Then
            Exit Sub
        End If

        VB6Methods.DoEvents6()
        Screen6.MousePointer = MousePointerConstants.vbHourglass

        ' The filter is sent as "area@type", for example area 3 and type 12 give "3@12".
        glbItemSelect = mskCdArea.Text & "@" & mskCdTipoAcao.Text

        Call funConsultaTabela("Assunto")

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskcdAssunto.Text = glbItemSelect
        Else
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Call supVoltaCampo(mskcdAssunto)
            Exit Sub
        End If

        Call supVoltaCampo(mskcdAssunto)

        If mskcdAssunto.Text <> "" Then
            Call SendKeys("{TAB}", False)
        End If

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Validates the subject. The lookup runs first, but a subject typed without area and action
    ''' type is refused even if found.
    ''' </summary>
    Private Sub mskcdAssunto_Leave() Handles mskcdAssunto.Leave

        On Error GoTo Trata_Erro

        If Not supValidaCampo(mskcdAssunto) Then
            Exit Sub
        End If

        lblAssunto.Caption = ProcuraAssunto(mskCdArea.Text, mskCdTipoAcao.Text, mskcdAssunto.Text)

        If mskCdArea.Text = "" Or mskCdTipoAcao.Text = "" Then
            If mskcdAssunto.Text <> "" Then
                Call supSMsgBox("É necessário informar a Área e o Tipo de Ação antes de informar o Assunto!", 48)
                lblAssunto.Caption = ""
                Call supVoltaCampo(mskcdAssunto)
                Exit Sub
            End If
        End If


        If mskcdAssunto.Text <> "" And lblAssunto.Caption = "" Then
            Call supSMsgBox("Assunto não cadastrado!", 48)
            lblAssunto.Caption = ""
            Call supVoltaCampo(mskcdAssunto)
            Exit Sub
        End If

        If mskcdAssunto.Text = "" Then
            lblAssunto.Caption = "Todos"
        End If

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' The current text is passed through glbItemSelect so the dispatch list can start from it.
    ''' </summary>
    Private Sub mskcdEnvio_ClickButton() Handles mskcdEnvio.ButtonClick

        On Error GoTo Trata_Erro

        glbItemSelect = mskcdEnvio.Text
        Call funConsultaTabela("Envio")

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskcdEnvio.Text = glbItemSelect
            Call SendKeys("{TAB}", False)
        End If

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Checks a typed dispatch number; empty means no filter, and a lookup result of 0 is treated
    ''' as not found.
    ''' </summary>
    Private Sub mskcdEnvio_Leave() Handles mskcdEnvio.Leave
        Dim locNrEnvio As Integer

        On Error GoTo Trata_Erro

        If Not supValidaCampo(mskcdEnvio) Then
            Exit Sub
        End If

        If mskcdEnvio.Text <> "" Then

            locNrEnvio = ProcuraNrEnvio(mskcdEnvio.Text)

            If locNrEnvio = 0 Then
                Call supSMsgBox("Número de envio não encontrado!", 48)
                Call supVoltaCampo(mskcdEnvio)
                Exit Sub
            End If
        End If

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Focus is returned to the field before the TAB, so the TAB leaves from it and fires its Leave
    ''' validation.
    ''' </summary>
    Private Sub mskcdOrgao_ClickButton() Handles mskcdOrgao.ButtonClick

        On Error GoTo Trata_Erro

        Call funConsultaTabela("Orgao")
        Call supVoltaCampo(mskcdOrgao)

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskcdOrgao.Text = glbItemSelect
            Call SendKeys("{Tab}", False)
        End If

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Validates the body code; on an unknown code the caption stays empty and focus returns to the
    ''' field.
    ''' </summary>
    Private Sub mskcdOrgao_Leave() Handles mskcdOrgao.Leave
        On Error GoTo Trata_Erro

        If Not supValidaCampo(mskcdOrgao) Then
            Exit Sub
        End If

        If mskcdOrgao.Text <> "" Then
            lblOrgao.Caption = ProcuraOrgao(mskcdOrgao.Text)

            If lblOrgao.Caption = "" Then
                Call supSMsgBox("Órgão não cadastrado!", 48)
                Call supVoltaCampo(mskcdOrgao)
            End If

        Else
            lblOrgao.Caption = "Todos"
        End If

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskcdPessoa_ClickButton() Handles mskCdPessoa.ButtonClick

        On Error GoTo Trata_Erro

        Call funConsultaTabela("Pessoa")
        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskCdPessoa.Text = glbItemSelect
            Call SendKeys("{Tab}", False)
        End If

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Validates the person field, which accepts either a person code or a CPF/CNPJ. The type list
    ''' and name are blanked first so stale values never remain, even when validation stops early.
    ''' </summary>
    Private Sub mskcdPessoa_Leave() Handles mskCdPessoa.Leave
        Dim rs As VBLibrary.DAORecordset

        On Error GoTo Trata_Erro

        lstTipoPessoa.Clear()
        lblNmPessoa.Caption = ""

        If Not supValidaCampo(mskCdPessoa) Then
            Exit Sub
        End If

        If mskCdPessoa.Text <> "" Then

            ' More than 7 characters is read as CPF/CNPJ: "12345678" is searched by document
            ' number, while "1234567" is kept as a code.
            If VB6Methods.Len6(mskCdPessoa.Text) > 7 Then
                ' ------------------------------------------------------------------
                '   verifica quantas linhas o cpf digitado aparece
                ' ------------------------------------------------------------------
                glbSQL = "SELECT cdPessoa FROM Pessoa WHERE nrCnpjCpf = " & Val(mskCdPessoa.Text)

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rs) Then
                    Screen6.MousePointer = MousePointerConstants.vbDefault
                    Exit Sub
                End If

                If Not rs.EOF Then
                    ' Several people share the document, so the selection list is opened filtered
                    ' by it; a single match replaces the text with that person's code.
                    If rs.RecordCount > 1 Then
                        rs.Close()
                        glbItemSelect = mskCdPessoa.Text
                        Call funConsultaTabela("Pessoa_CPFCNPJ")
                        If Not String.IsNullOrEmpty(glbItemSelect) Then
                            mskCdPessoa.Text = glbItemSelect
                        End If
                    Else
                        mskCdPessoa.Text = rs("cdPessoa").Value
                        rs.Close()
                    End If
                Else
                    rs.Close()
                    Call supSMsgBox("CPF/CNPJ não encontrado!", 48)
                    Call supVoltaCampo(mskCdPessoa)
                    Exit Sub
                End If
            End If


            ' By now the field holds a person code, either typed or converted above, so the name
            ' lookup uses it.
            lblNmPessoa.Caption = ProcuraPessoa(mskCdPessoa.Text)

            If lblNmPessoa.Caption = "" And mskCdPessoa.Text <> "" Then
                Call supSMsgBox("Pessoa não cadastrada!", 48)
                Call supVoltaCampo(mskCdPessoa)
                Exit Sub
            End If

            ' The type list is filled only for a valid person; it was cleared at the start of this
            ' routine.
            Call MontaListBoxTipoPessoa()
        Else
            lblNmPessoa.Caption = ""
        End If

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Loads every person type, ordered by description. ItemData keeps each inTipoPessoa so a
    ''' selected line maps back to its code. It does not clear the list, so callers must clear it
    ''' first or entries repeat.
    ''' </summary>
    Public Sub MontaListBoxTipoPessoa()
        Dim rs As VBLibrary.DAORecordset

        glbSQL = "SELECT *" & " FROM TipoPessoa" & " ORDER BY dsTipoPessoa"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rs) Then
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub
        End If

        While Not rs.EOF
            lstTipoPessoa.AddItem(rs("dsTipoPessoa").Value, -1)
            lstTipoPessoa.ItemData(lstTipoPessoa.NewIndex) = rs("inTipoPessoa").Value
            rs.MoveNext()
        End While
        rs.Close()
    End Sub

    ''' <summary>
    ''' Val compares numerically: "90" and "100" pass because 90 &lt; 100. A text comparison would
    ''' wrongly reject them.
    ''' </summary>
    Private Sub mskCdProcFinal_Leave() Handles mskCdProcFinal.Leave

        If Not supValidaCampo(mskCdProcFinal) Then
            Exit Sub
        End If

        If mskCdProcFinal.Text <> "" Then
            If mskCdProcInicial.Text <> "" Then
                If Val(mskCdProcFinal.Text) < Val(mskCdProcInicial.Text) Then
                    Call supSMsgBox("Processo final menor que o processo inicial!", 48)
                    Call supVoltaCampo(mskCdProcFinal)
                    Exit Sub
                End If
            End If
        End If

        Exit Sub

    End Sub

    ''' <summary>
    ''' Mirror of the final-number check, so the range is checked whichever field is left last.
    ''' </summary>
    Private Sub mskCdProcInicial_Leave() Handles mskCdProcInicial.Leave
        If Not supValidaCampo(mskCdProcInicial) Then
            Exit Sub
        End If

        If mskCdProcInicial.Text <> "" Then
            If mskCdProcFinal.Text <> "" Then
                If Val(mskCdProcInicial.Text) > Val(mskCdProcFinal.Text) Then
                    Call supSMsgBox("Processo inicial maior que o processo final!", 48)
                    Call supVoltaCampo(mskCdProcInicial)
                    Exit Sub
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Action types depend on the area, so the area code is passed as the filter and the list opens
    ''' only when it is filled.
    ''' </summary>
    Private Sub mskCdTipoAcao_ClickButton() Handles mskCdTipoAcao.ButtonClick

        On Error GoTo Trata_Erro

        If Not supCampoPreenchido(mskCdArea) Then
            lblArea.Caption = ""
            lblTipoAcao.Caption = ""
            Exit Sub
        End If

        glbItemSelect = mskCdArea.Text

        Call funConsultaTabela("TipoAcao")

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskCdTipoAcao.Text = glbItemSelect
            Call SendKeys("{TAB}", False)
        End If

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub


    ''' <summary>
    ''' Validates the action type, which needs an area. Without an area, both captions are cleared
    ''' and focus goes back to the area field.
    ''' </summary>
    Private Sub mskCdTipoAcao_Leave() Handles mskCdTipoAcao.Leave

        On Error GoTo Trata_Erro

        If Not supValidaCampo(mskCdTipoAcao) Then
            Exit Sub
        End If

        lblTipoAcao.Caption = ProcuraTipoAcao(mskCdArea.Text, mskCdTipoAcao.Text)

        If mskCdArea.Text = "" And mskCdTipoAcao.Text <> "" Then
            Call supSMsgBox("É necessário informar a Área antes de informar o Tipo de Ação!", 48)
            lblArea.Caption = ""
            lblTipoAcao.Caption = ""
            Call supVoltaCampo(mskCdArea)
            Exit Sub
        End If


        If mskCdTipoAcao.Text <> "" And lblTipoAcao.Caption = "" Then
            Call supSMsgBox("Tipo de Ação não cadastrado!", 48)
            lblTipoAcao.Caption = ""
            Call supVoltaCampo(mskCdTipoAcao)
            Exit Sub
        End If

        ' Reached with an empty type, or with both fields empty, meaning no action-type filter.
        If lblTipoAcao.Caption = "" Then
            lblTipoAcao.Caption = "Todos"
        End If

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

End Class
