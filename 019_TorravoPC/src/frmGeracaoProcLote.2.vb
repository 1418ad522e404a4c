' Backs the lookup buttons, tab switching and grid events of a form that selects certificates
' (Certidao rows) and groups them into processes. Lookups run through funConsultaTabela and trade
' values through the global glbItemSelect, which carries an input in (a person code, an area, or
' person@year) and the chosen value back out, empty when nothing was picked. The tabs lead from
' the search arguments to a certificate grid filled from locSQL, then to a generation page with a
' grid of other persons. Grid events read and write the form-level arrays locCertidao and
' locProcesso_PessoaOutras by row index.
Imports LannoLia
Imports VisualBasic6_Support

Partial Class frmGeracaoProcLote
    Inherits PrilaLio.SUForm

    Private Sub mskNrCertidaoFin_ClickButton() Handles mskNrCertidaoFin.ButtonClick
        ' Every trapped handler here ends the same way: supVerificaErro returning 1 resumes at the
        ' failing statement, 2 clears the whole form, and any other value just leaves the sub.
        On Error GoTo TRATA_ERRO

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' After the Pessoa lookup, glbItemSelect holds the chosen person code, or is empty when
        ' the user cancelled.
        Call funConsultaTabela("Pessoa")

        If glbItemSelect <> vbNullString Then
            ' CInt raises an error on a non-numeric selection, which is caught by TRATA_ERRO
            ' rather than reaching the query.
            glbSQL = "Select * from Certidao where cdPessoa = " & CInt(glbItemSelect) & " "

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpCertidao) Then

                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub

            Else
                If snpCertidao.EOF Then

                    Call supSMsgBox("Não existem Certidões cadastradas para esta Pessoa!", vbExclamation)
                    Call supVoltaCampo(mskNrCertidaoFin)

                    Exit Sub
                Else
                    ' Moving to the last row and back makes RecordCount below count every row, and
                    ' leaves the cursor on the first row so nrCertidao is read from it.
                    snpCertidao.MoveLast(0)
                    snpCertidao.MoveFirst()

                    ' With exactly one certificate the number is filled in directly; with several
                    ' the user picks one from the Certidao lookup below.
                    If snpCertidao.RecordCount = 1 Then
                        If mskAnoCertidao.Text <> "" Then

                            ' The year check only runs when a year was typed; both text arguments
                            ' are converted implicitly to the Integer and Short parameters.
                            If funVerificaAnoCertidao(glbItemSelect, mskAnoCertidao.Text) = False Then
                                Call supSMsgBox("Nenhuma Certidão cadastrada para esta pessoa neste ano!", vbExclamation)

                                ' Only this failing path closes the year recordset, which
                                ' funVerificaAnoCertidao leaves open.
                                snpCertidaoAno.Close()

                                Call supVoltaCampo(mskAnoCertidao)

                                Exit Sub
                            End If

                        End If

                        mskNrCertidaoFin.Text = snpCertidao("nrCertidao").Value
                        Call supVoltaCampo(mskNrCertidaoFin)

                        snpCertidao.Close()

                        ' TAB moves focus past the now-filled field, as if the user had confirmed
                        ' it.
                        Call SendKeys("{TAB}", False)

                        Exit Sub

                    Else

                        ' Packs person and year into one value for the Certidao lookup, e.g.
                        ' person 15 with year 2020 gives "15@2020"; with no year it becomes "15@".
                        glbItemSelect = glbItemSelect & "@" & mskAnoCertidao.Text
                        Call funConsultaTabela("Certidao")

                        If glbItemSelect <> vbNullString Then

                            ' supRetiraRetorno is read twice in order: the first value goes to
                            ' locAnoCertidao, the second is the certificate number, so swapping
                            ' these lines would swap year and number.
                            locAnoCertidao = supRetiraRetorno()

                            mskNrCertidaoFin.Text = supRetiraRetorno()
                            Call supVoltaCampo(mskNrCertidaoFin)

                            snpCertidao.Close()
                            Call SendKeys("{TAB}", False)
                        Else
                            Call supVoltaCampo(mskNrCertidaoFin)
                        End If

                        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                        Exit Sub
                    End If
                End If
            End If
        Else
            Call supVoltaCampo(mskNrCertidaoFin)
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

TRATA_ERRO:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Mirrors mskNrCertidaoFin_ClickButton step for step but fills the start of the certificate
    ''' number range; a change to one usually belongs in both.
    ''' </summary>
    Private Sub mskNrCertidaoIni_ClickButton() Handles mskNrCertidaoIni.ButtonClick
        On Error GoTo TRATA_ERRO

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        Call funConsultaTabela("Pessoa")

        If glbItemSelect <> vbNullString Then
            glbSQL = "Select * from Certidao where cdPessoa = " & CInt(glbItemSelect) & " "

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpCertidao) Then

                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub

            Else
                If snpCertidao.EOF Then

                    Call supSMsgBox("Não existem Certidões cadastradas para esta Pessoa!", vbExclamation)
                    Call supVoltaCampo(mskNrCertidaoIni)

                    Exit Sub
                Else
                    snpCertidao.MoveLast(0)
                    snpCertidao.MoveFirst()

                    ' One certificate is taken directly; several open the Certidao lookup filtered
                    ' by person and year.
                    If snpCertidao.RecordCount = 1 Then
                        If mskAnoCertidao.Text <> "" Then

                            If funVerificaAnoCertidao(glbItemSelect, mskAnoCertidao.Text) = False Then
                                Call supSMsgBox("Nenhuma Certidão cadastrada para esta pessoa neste ano!", vbExclamation)

                                snpCertidaoAno.Close()

                                Call supVoltaCampo(mskAnoCertidao)

                                Exit Sub
                            End If

                        End If

                        mskNrCertidaoIni.Text = snpCertidao("nrCertidao").Value
                        Call supVoltaCampo(mskNrCertidaoIni)

                        snpCertidao.Close()

                        Call SendKeys("{TAB}", False)

                        Exit Sub

                    Else

                        ' Same "person@year" packing as for the final number, e.g. "15@2020".
                        glbItemSelect = glbItemSelect & "@" & mskAnoCertidao.Text
                        Call funConsultaTabela("Certidao")

                        If glbItemSelect <> vbNullString Then

                            ' First returned value is the year, second the number; the order of
                            ' the two calls matters.
                            locAnoCertidao = supRetiraRetorno()

                            mskNrCertidaoIni.Text = supRetiraRetorno()
                            Call supVoltaCampo(mskNrCertidaoIni)

                            snpCertidao.Close()
                            Call SendKeys("{TAB}", False)
                        Else
                            Call supVoltaCampo(mskNrCertidaoIni)
                        End If

                        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                        Exit Sub
                    End If
                End If
            End If
        Else
            Call supVoltaCampo(mskNrCertidaoIni)
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

TRATA_ERRO:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Returns True only when at least one Certidao row matches both the person and the year; a
    ''' failed query or an empty result keeps the False set at the start.
    ''' </summary>
    Function funVerificaAnoCertidao(ByVal PPESSOA As Integer, ByVal PANOCERTIDAO As Short) As Boolean
        On Error GoTo TRATA_ERRO

        funVerificaAnoCertidao = False

        glbSQL = "SELECT * from Certidao where cdPessoa = " & PPESSOA
        glbSQL = glbSQL & " AND dtAnoCertidao = " & PANOCERTIDAO

        ' The recordset goes into snpCertidaoAno and is not closed here; callers close it
        ' themselves when they need to.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpCertidaoAno) Then
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Function

        Else

            If snpCertidaoAno.EOF Then
                Exit Function
            Else
                funVerificaAnoCertidao = True
            End If

        End If
        Exit Function


TRATA_ERRO:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Function

    Private Sub mskTipoAcao_ClickButton() Handles mskTipoAcao.ButtonClick
        On Error GoTo TRATA_ERRO

        ' The TipoAcao lookup receives the current area through glbItemSelect, the same global in
        ' which it returns the chosen code.
        glbItemSelect = mskArea.Text

        Call funConsultaTabela("TipoAcao")

        If glbItemSelect <> vbNullString Then
            mskTipoAcao.Text = glbItemSelect
            Call SendKeys("{TAB}", False)
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

TRATA_ERRO:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskTipoAcao_Leave() Handles mskTipoAcao.Leave
        On Error GoTo TRATA_ERRO

        ' Leaving the field stops here when supValidaCampo rejects it, without touching the label.
        If supValidaCampo(mskTipoAcao) = False Then Exit Sub

        ' An empty field clears the description instead of looking up a blank code.
        If supCampoPreenchido(mskTipoAcao) = False Then
            lblTipoAcao.Caption = ""
            Exit Sub
        Else

            ' The description depends on both area and code, so the same code can be valid in one
            ' area and unknown in another.
            lblTipoAcao.Caption = ProcuraTipoAcao(mskArea.Text, mskTipoAcao.Text)

            ' An empty description means the pair was not found; focus is sent back to the field.
            If lblTipoAcao.Caption = vbNullString Then
                Call supSMsgBox("Tipo de Ação não cadastrado!", vbExclamation)
                Call supVoltaCampo(mskTipoAcao)
                Exit Sub
            End If
        End If

        Exit Sub
TRATA_ERRO:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub picTabs_Click(ByRef PreviousTab As Short) Handles PicTabs.Click
        On Error GoTo TRATA_ERRO

        ' Person code and global taxpayer code exclusively select the search, so having both
        ' filled blocks any tab change and clears the form.
        If mskCdPessoa.Text <> "" And mskContrGlobal.Text <> "" Then
            Call supSMsgBox("Combinação de argumentos de consulta não permitida. Informe o código da Pessoa ou o código do Contribuinte Global!",
                            vbExclamation)
            Call Limpa_Form()
            Call supVoltaCampo(mskAnoCertidao)
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        ' Tab 0 shows the arguments, 1 lists matching certificates, 2 shows the generation
        ' options; tab 3 changes nothing.
        Select Case PicTabs.Tab
            Case Is = 0
                picArgumentos.Visible = True
                picCertidoes.Visible = False
                picGeracao.Visible = False

                Call supVoltaCampo(mskAnoCertidao)

            Case Is = 1
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

                ' funMontaSQLCertidao builds locSQL from the argument fields; a False result stops
                ' the tab switch.
                If funMontaSQLCertidao() = False Then Exit Sub
                cmdMarcaDesmarca.Caption = "Marcar &Todas as Certidões"

                ' A result greater than zero is turned into error 32000 so the shared handler
                ' deals with it.
                If supCreateRecordset(locSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpCertidao) > 0 Then
                    Err.Raise(Number:=32000)
                End If

                trgCertidao.Rows = 0

                ' With no matching certificates the user is returned to the arguments with the
                ' form cleared.
                If snpCertidao.EOF Then
                    Call supSMsgBox("Não existem Certidões com essas informações!", vbExclamation)
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    snpCertidao.Close()
                    Call Limpa_Form()
                    Call supVoltaCampo(mskAnoCertidao)
                    Exit Sub
                End If

                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                picArgumentos.Visible = False
                picCertidoes.Visible = True
                picGeracao.Visible = False

                ' Both certificate arrays are emptied before SubInserenaGrid refills them, so rows
                ' from an earlier search do not survive.
                ReDim locCertidao(0)
                ReDim locCertBloqueada(0)

                trgCertidao.Rows = 0
                Call supVoltaCampo(trgCertidao)
                ' DoEvents lets the emptied grid repaint before it is refilled.
                VBLibrary.VB6Methods.DoEvents6()

                ' Option 0 means no grouping, option 1 groups by person and cadastro, any other
                ' option groups by person only; tab 2 repeats this for the second label.
                If optAgrupaCertidoes(0).Value = True Then
                    lblAgrupamento(0).Caption = "Não agrupa (cada certidão gera um processo)"
                ElseIf optAgrupaCertidoes(1).Value = True Then
                    lblAgrupamento(0).Caption =
                            "Agrupa as certidões da mesma pessoa e do mesmo cadastro em um único processo"
                Else
                    lblAgrupamento(0).Caption = "Agrupa as certidões da mesma pessoa em um único processo"
                End If

                Call SubInserenaGrid()

                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            Case Is = 2
                picArgumentos.Visible = False
                picCertidoes.Visible = False
                picGeracao.Visible = True

                If optAgrupaCertidoes(0).Value = True Then
                    lblAgrupamento(1).Caption = "Não agrupa (cada certidão gera um processo)"
                ElseIf optAgrupaCertidoes(1).Value = True Then
                    lblAgrupamento(1).Caption =
                            "Agrupa as certidões da mesma pessoa e do mesmo cadastro em um único processo"
                Else
                    lblAgrupamento(1).Caption = "Agrupa as certidões da mesma pessoa em um único processo"
                End If

                ' The other-persons grid is enabled on this tab and reloaded only when it is
                ' visible.
                trgPessoaOutras.Enabled = True

                If trgPessoaOutras.Visible = True Then
                    Call ChamaPessoaOutras()
                End If

                Call supVoltaCampo(mskArea)

            Case Is = 3
        End Select
        Exit Sub

TRATA_ERRO:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub ChamaPessoaOutras()
        On Error GoTo TRATA_ERRO

        ' Makes the array's upper bound at least 1 so the grid below always has at least one row;
        ' ReDim Preserve keeps existing entries.
        If VBLibrary.VB6ArrayMethods.UBound6(locProcesso_PessoaOutras, 1) < 1 Then
            ReDim Preserve locProcesso_PessoaOutras(1)
        End If

        ' The row count equals the array's upper bound, e.g. an upper bound of 3 gives 3 rows.
        trgPessoaOutras.Rows = VBLibrary.VB6ArrayMethods.UBound6(locProcesso_PessoaOutras, 1)
        trgPessoaOutras.Refresh(0)
        VBLibrary.VB6Methods.DoEvents6()

        Exit Sub

TRATA_ERRO:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub trgCertidao_FetchAttributes(ByVal Status As PrilaLio.SUGridCellStatusFlags, ByVal Split As Short, ByVal Row As Integer, ByVal col As Short, ByRef FgColor As Integer, ByRef BgColor As Integer, ByRef FontStyle As PrilaLio.SUGridFontStyle) Handles trgCertidao.FetchAttributes
        On Error GoTo TRATA_ERRO

        ' Rows whose certificate is blocked are drawn in red; other rows keep the grid's colours.
        ' Row indexes locCertidao directly.
        If locCertidao(Row).inbloqueada Then
            FgColor = RGB(255, 0, 0)
        End If

        Exit Sub

TRATA_ERRO:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub trgCertidao_ValidateCell(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgCertidao.CellValidate
        On Error GoTo TRATA_ERRO

        ' Only column 1, the selection checkbox, is copied back into locCertidao; edits to other
        ' columns are not stored.
        Select Case col
            Case Is = 1
                locCertidao(Row).inSelecionado = Value
        End Select

        Exit Sub

TRATA_ERRO:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub trgPessoaOutras_ClickButton() Handles trgPessoaOutras.ButtonClick
        On Error GoTo TRATA_ERRO

        ' Only column 1 (person code) has a lookup button action.
        If trgPessoaOutras.ColumnIndex = 1 Then
            Call funConsultaTabela("Pessoa")
            If glbItemSelect <> vbNullString Then
                ' The chosen person code is written into the current cell, then TAB moves on.
                trgPessoaOutras.ColumnText(trgPessoaOutras.ColumnIndex) = glbItemSelect
                Call SendKeys("{TAB}", False)
                ' glbItemSelect is reset so a later check does not see this person as a fresh
                ' selection.
                glbItemSelect = VBLibrary.VB6VariantMethods.Null6
            Else
                ' A cancelled lookup sends Home to the grid instead of moving on.
                Call SendKeys("{Home}", False)
            End If
        End If
        Exit Sub

TRATA_ERRO:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' No error trap here, so a failure while opening the mail client is not routed to
    ''' supVerificaErro.
    ''' </summary>
    Private Sub trgPessoaOutras_ClickExt(ByVal Row As Integer, ByVal col As Short, ByVal Botao As Short) Handles trgPessoaOutras.ClickExt
        Select Case col
            ' Column 7 is the e-mail flag shown by Fetch; clicking it opens the row's address with
            ' a mailto: link, and rows with no address do nothing.
            Case Is = 7
                If locProcesso_PessoaOutras(Row).dsEmail <> "" Then
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
                    Call funChamaAplicativoAssociado(Me, "mailto:" & locProcesso_PessoaOutras(Row).dsEmail, 0)
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                End If
        End Select
    End Sub

    Private Sub trgPessoaOutras_ExcluirLinha(ByVal Row As Integer) Handles trgPessoaOutras.RowDelete
        ' Row deletion is delegated; the Row argument is not passed on.
        Call ExcluiLinhaPessoaOutras()
    End Sub

    ''' <summary>
    ''' Fills each cell on demand from locProcesso_PessoaOutras, so the grid holds no data of its
    ''' own.
    ''' </summary>
    Private Sub trgPessoaOutras_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgPessoaOutras.Fetch
        On Error GoTo TRATA_ERRO

        Select Case col
            Case Is = 1
                Value = locProcesso_PessoaOutras(Row).cdPessoa
            Case Is = 2
                ' Column 2 shows the person's name looked up from the trimmed code at fetch time,
                ' so it is not stored in the array.
                Value = ProcuraPessoa(Trim(locProcesso_PessoaOutras(Row).cdPessoa))
            Case Is = 3
                Value = locProcesso_PessoaOutras(Row).dsTipoPessoa
            Case Is = 4
                Value = locProcesso_PessoaOutras(Row).inPrincipal
            Case Is = 5
                ' A zero CPF/CNPJ is shown blank rather than as 0.
                If locProcesso_PessoaOutras(Row).nrCpfCnpj = 0 Then
                    Value = ""
                Else
                    Value = locProcesso_PessoaOutras(Row).nrCpfCnpj
                End If
            Case Is = 6
                Value = locProcesso_PessoaOutras(Row).dtNascimento
            Case Is = 7
                ' Column 7 shows 1 when the person has an e-mail and 0 otherwise, matching the
                ' click handling in ClickExt.
                If locProcesso_PessoaOutras(Row).dsEmail <> "" Then
                    Value = 1
                Else
                    Value = 0
                End If
        End Select

        Exit Sub

TRATA_ERRO:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub trgPessoaOutras_InserirLinha(ByVal Row As Integer) Handles trgPessoaOutras.RowInsert
        ' Row insertion is delegated to IncluiNovaLinhaPessoaOutras; the Row argument is not
        ' passed on.
        Call IncluiNovaLinhaPessoaOutras()
    End Sub
End Class
