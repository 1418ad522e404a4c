' Event handlers for a tabbed form whose three grids show processes selected for distribution, a
' simulation of lawyers and a proposed distribution. The grids hold no data themselves: each Fetch
' handler reads cell text from the arrays locProcessosSelecionados, locSimulacao and
' locDistribuicao, and each ValidateCell handler writes edits back into them. The grids use row
' numbers 1 to the array's upper bound. Lookup buttons call funConsultaTabela and read the chosen
' code from the shared glbItemSelect. Every handler ends in the same error path, where
' supVerificaErro's result decides whether to retry the failing statement with Resume or clear the
' form with supLimpaForm.
Imports LannoLia
Imports VBLibrary

Partial Friend Class frmDistribuicaoProcessos
    Inherits PrilaLio.SUForm

    'Required by the Windows Form Designer

    Private Sub sstDistProcessos_Click(ByRef PreviousTab As Short) Handles sstDistProcessos.Click
        On Error GoTo Click_Error

        ' Lets pending window messages run before a tab's content is rebuilt.
        VB6Methods.DoEvents6()

        ' Each tab is rebuilt when it is opened. On tab 1 the query arguments must be built before
        ' the selected-process grid can load. If funMontaSQLArgumentoConsulta returns False, the
        ' handler stops and the grid is not loaded.
        If Me.sstDistProcessos.Tab = 1 Then

            If funMontaSQLArgumentoConsulta = False Then Exit Sub
            If funGuiaProcessosSelecionados = True Then Exit Sub

        ElseIf Me.sstDistProcessos.Tab = 2 Then

            If funGuiaSimulacao = True Then Exit Sub

        ElseIf Me.sstDistProcessos.Tab = 3 Then

            ' Val reads the leading number of the caption, so a caption of "5001" asks for
            ' confirmation and "5000" does not. Answering anything but Yes switches back to tab 2.
            If Val(Me.lblQtdProcessos.Caption) > 5000 Then
                If Not supFMsgBox("A quantidade de processos é grande. A guia de Distribuição pode levar um certo tempo a ser mostrada. Deseja continuar?", vbYesNo + vbQuestion, 0) = vbYes Then
                    Me.sstDistProcessos.Tab = 2
                    Exit Sub
                End If
            End If

            If funGuiaDistribuicao = True Then Exit Sub

        End If

        Exit Sub

Click_Error:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' A result of 1 runs the failing statement again. A result of 2 clears the form. Any other
        ' value ends the handler and leaves the form as it is.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Removes the simulation row at the grid's current RowIndex. Each later entry is copied one
    ''' slot down over it, and the array is then shrunk by one. Only the eight listed fields are
    ''' copied. For example, with an upper bound of 3 and row 2 deleted, entry 3 is copied into slot
    ''' 2, the bound drops to 2 and Rows becomes 2.
    ''' </summary>
    Private Sub ExclusaoSimulacao()
        On Error GoTo ExclusaoSimulacao_Error

        ' With an upper bound of 0 the grid has no rows to delete, so nothing happens.
        If VB6ArrayMethods.UBound6(locSimulacao, 1) > 0 Then
            For i As Short = Me.trgSimulacao.RowIndex + 1 To Me.trgSimulacao.Rows
                locSimulacao(i - 1).cdPessoaAdvogado = locSimulacao(i).cdPessoaAdvogado
                locSimulacao(i - 1).cdPessoaReu = locSimulacao(i).cdPessoaReu
                locSimulacao(i - 1).cdProcesso = locSimulacao(i).cdProcesso
                locSimulacao(i - 1).inSelecionado = locSimulacao(i).inSelecionado
                locSimulacao(i - 1).percentual = locSimulacao(i).percentual
                locSimulacao(i - 1).quantidade = locSimulacao(i).quantidade
                locSimulacao(i - 1).totquantidade = locSimulacao(i).totquantidade
                locSimulacao(i - 1).vlCausa = locSimulacao(i).vlCausa
            Next i
            ReDim Preserve locSimulacao(VB6ArrayMethods.UBound6(locSimulacao, 1) - 1)
            ' When the last row is removed, InclusaoSimulacao adds an empty row back, so the grid
            ' keeps at least one row.
            If VB6ArrayMethods.UBound6(locSimulacao, 1) = 0 Then
                Call InclusaoSimulacao()
            Else
                Me.trgSimulacao.Rows = VB6ArrayMethods.UBound6(locSimulacao, 1)
            End If
        End If

        Exit Sub

ExclusaoSimulacao_Error:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    Private Sub trgDistribuicao_ClickButton() Handles trgDistribuicao.ButtonClick
        On Error GoTo BotaoConsulta_Error

        ' Only column 3, the lawyer column, has a lookup button. The chosen code is written
        ' straight into locDistribuicao. Its name appears when the cell is validated or the row is
        ' fetched again.
        If Me.trgDistribuicao.ColumnIndex = 3 Then
            Call funConsultaTabela("Procurador")
            If CStr(glbItemSelect) <> "" Then
                locDistribuicao(Me.trgDistribuicao.RowIndex).cdPessoaAdvogado = CInt(glbItemSelect)
                ' TAB moves out of the edited cell. glbItemSelect is then reset to Null so the
                ' next lookup does not reuse this choice. If nothing was chosen, Home is sent
                ' instead.
                Call modRotinas.SendKeys("{TAB}", False)
                glbItemSelect = VB6VariantMethods.Null6
            Else
                Call modRotinas.SendKeys("{Home}", False)
            End If
        End If

        Exit Sub

BotaoConsulta_Error:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    Private Sub trgDistribuicao_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgDistribuicao.Fetch
        On Error GoTo trgDistribuicao_Fetch_Error

        ' Columns 2 and 3 store person codes and show names looked up through ProcuraPessoa.
        ' Column 4 formats the claim value with thousands separators and two decimals, so
        ' 1234567.5 shows as 1,234,567.50.
        Select Case col
            Case 1
                Value = locDistribuicao(Row).cdProcesso
            Case 2
                Value = ProcuraPessoa(locDistribuicao(Row).cdPessoaReu)
            Case 3
                Value = ProcuraPessoa(locDistribuicao(Row).cdPessoaAdvogado)
            Case 4
                Value = VB6Methods.Format6(locDistribuicao(Row).vlCausa, "###,###,##0.00", 0, 0)
        End Select

        Exit Sub

trgDistribuicao_Fetch_Error:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    Private Sub trgDistribuicao_FetchAttributes(ByVal Status As PrilaLio.SUGridCellStatusFlags, ByVal Split As Short, ByVal Row As Integer, ByVal col As Short, ByRef FgColor As Integer, ByRef BgColor As Integer, ByRef FontStyle As PrilaLio.SUGridFontStyle) Handles trgDistribuicao.FetchAttributes
        On Error GoTo Arrumar_cor_Erro

        ' Blocked rows are drawn with colour value 255, which is red in VB colour encoding. All
        ' other rows are drawn in black.
        If locDistribuicao(Row).inbloqueada Then
            FgColor = 255
        Else
            FgColor = 0
        End If

        Exit Sub

Arrumar_cor_Erro:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    Private Sub trgDistribuicao_Enter() Handles trgDistribuicao.Enter
        Me.sstDistProcessos.Tab = 3
    End Sub

    Private Sub trgDistribuicao_keyPress(ByRef KeyAscii As Short) Handles trgDistribuicao.KeyPress
        ' Setting KeyAscii to 0 discards every typed character, so this grid can be changed only
        ' through the lookup button.
        KeyAscii = 0
    End Sub

    Private Sub trgDistribuicao_ValidateCell(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgDistribuicao.CellValidate
        On Error GoTo trgDistribuicao_ValidateCell_Error

        Select Case col
            Case 3
                ' An empty lawyer cell is accepted without any lookup and leaves the row's blocked
                ' flag unchanged.
                If Value = "" Then
                Else
                    ' The cell text is replaced by the name of the code already stored by
                    ' trgDistribuicao_ClickButton, not by what was typed.
                    Value = ProcuraPessoa(locDistribuicao(Row).cdPessoaAdvogado)

                    'Consulta Bloqueio
                    glbSQL = "SELECT inTipoPessoa FROM PessoaProcesso "
                    glbSQL = glbSQL & " WHERE cdProcesso = " & locDistribuicao(Row).cdProcesso
                    glbSQL = glbSQL & " AND cdPessoa = " & locDistribuicao(Row).cdPessoaAdvogado

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPessoaProcesso) Then GoTo trgDistribuicao_ValidateCell_Error

                    ' Any PessoaProcesso row linking this process to the chosen lawyer marks the
                    ' row as blocked. FetchAttributes then shows that row in red.
                    If Not snpPessoaProcesso.EOF Then
                        locDistribuicao(Row).inbloqueada = True
                    Else
                        locDistribuicao(Row).inbloqueada = False
                    End If
                    snpPessoaProcesso.Close()
                End If
        End Select

        ' Repaints the grid so the new name and colour appear at once.
        Me.trgDistribuicao.Refresh(0)

        Exit Sub

trgDistribuicao_ValidateCell_Error:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

#Region "grid dos processos selecionados"

    Private Sub trgProcessosSelecionados_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgProcessosSelecionados.Fetch
        On Error GoTo trgProcessosSelecionados_Fetch_Error

        Select Case col
            Case 1
                ' Column 1 holds the selection flag. trgProcessosSelecionados_ValidateCell
                ' converts it back to a number.
                Value = locProcessosSelecionados(Row).inSelecionado
            Case 2
                Value = locProcessosSelecionados(Row).cdProcesso
            Case 3
                Value = ProcuraPessoa(locProcessosSelecionados(Row).cdPessoaReu)
            Case 4
                Value = VB6Methods.Format6(locProcessosSelecionados(Row).vlCausa, "###,###,##0.00", 0, 0)
        End Select

        Exit Sub

trgProcessosSelecionados_Fetch_Error:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    Private Sub trgProcessosSelecionados_Enter() Handles trgProcessosSelecionados.Enter

        Me.sstDistProcessos.Tab = 1

    End Sub

    Private Sub trgProcessosSelecionados_ValidateCell(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgProcessosSelecionados.CellValidate
        On Error GoTo trgProcessosSelecionados_ValidateCell_Error

        Select Case col
            Case 1
                ' CShort raises an error for non-numeric text, and that error goes to the shared
                ' error path.
                locProcessosSelecionados(Row).inSelecionado = CShort(Value)
        End Select

        Exit Sub

trgProcessosSelecionados_ValidateCell_Error:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

#End Region

#Region "grid da simulacao"

    Private Sub trgSimulacao_ClickButton() Handles trgSimulacao.ButtonClick
        On Error GoTo BotaoConsulta_Error

        ' Unlike the distribution grid, the chosen code goes into the cell text rather than the
        ' array. It reaches locSimulacao only when trgSimulacao_ValidateCell accepts it.
        If Me.trgSimulacao.ColumnIndex = 1 Then
            Call funConsultaTabela("Procurador")
            If CStr(glbItemSelect) <> "" Then
                Me.trgSimulacao.ColumnText(CShort(Me.trgSimulacao.ColumnIndex)) = CStr(glbItemSelect)
                Call modRotinas.SendKeys("{TAB}", False)
                glbItemSelect = VB6VariantMethods.Null6
            Else
                Call modRotinas.SendKeys("{Home}", False)
            End If
        End If

        Exit Sub

BotaoConsulta_Error:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Grid row deletion and insertion both go through the routines that keep locSimulacao and Rows
    ''' in step.
    ''' </summary>
    Private Sub trgSimulacao_ExcluirLinha(ByVal Row As Integer) Handles trgSimulacao.RowDelete
        Call ExclusaoSimulacao()
    End Sub

    Private Sub trgSimulacao_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgSimulacao.Fetch
        On Error GoTo trgSimulacao_Fetch_Error

        Select Case col
            Case 1
                ' Column 1 shows the lawyer code and column 2 its name. Column 3 shows the
                ' percentage and column 5 the count, both as stored. Column 4 uses the same money
                ' format as the other grids.
                Value = locSimulacao(Row).cdPessoaAdvogado
            Case 2
                Value = ProcuraPessoa(locSimulacao(Row).cdPessoaAdvogado)
            Case 3
                Value = locSimulacao(Row).percentual
            Case 4
                Value = VB6Methods.Format6(locSimulacao(Row).vlCausa, "###,###,##0.00", 0, 0)
            Case 5
                Value = locSimulacao(Row).quantidade
        End Select

        Exit Sub

trgSimulacao_Fetch_Error:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    Private Sub trgSimulacao_Enter() Handles trgSimulacao.Enter
        Me.sstDistProcessos.Tab = 2
    End Sub

    Private Sub trgSimulacao_InserirLinha(ByVal Row As Integer) Handles trgSimulacao.RowInsert
        Call InclusaoSimulacao()
    End Sub

    ''' <summary>
    ''' Adds an empty slot at the end of locSimulacao and sets Rows to the new upper bound. For
    ''' example, a bound of 2 grows to 3, so the grid shows 3 rows.
    ''' </summary>
    Private Sub InclusaoSimulacao()
        On Error GoTo InclusaoSimulacao_Error

        ReDim Preserve locSimulacao(VB6ArrayMethods.UBound6(locSimulacao, 1) + 1)
        Me.trgSimulacao.Rows = VB6ArrayMethods.UBound6(locSimulacao, 1)

        Exit Sub

InclusaoSimulacao_Error:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    Private Sub trgSimulacao_ValidateCell(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgSimulacao.CellValidate
        Dim snrPessoaCreditoCausa As DAORecordset
        On Error GoTo trgSimulacao_ValidateCell_Error

        Select Case col
            Case 1
                ' Val gives 0 for empty or non-numeric text, so such values are accepted without
                ' any checks and nothing is stored.
                If Val(Value) = 0 Then
                Else
                    If ProcuraPessoa(Value) = vbNullString Then
                        Call supSMsgBox("Código da pessoa não Cadastrado!", vbExclamation)
                        Cancel = True
                        Exit Sub
                    End If

                    ' Checks that the person is a registered lawyer flagged inProcurador = "S".
                    ' Being a known person in ProcuraPessoa is not enough.
                    glbSQL = "Select nmPessoa, Pessoa.cdPessoa, nrOAB, Advogado.Sguf from Pessoa "
                    glbSQL = glbSQL & " INNER JOIN Advogado ON Pessoa.cdPessoa = Advogado.cdPessoa "
                    glbSQL = glbSQL & " WHERE inProcurador = ""S"""
                    glbSQL = glbSQL & " AND Pessoa.cdPessoa = " & Val(Value)
                    glbSQL = glbSQL & " order by nmPessoa"

                    ' If the query cannot be opened, the handler exits without setting Cancel, so
                    ' the edit is neither rejected nor stored.
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snrPessoaCreditoCausa) Then
                        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                        Exit Sub
                    End If
                    If snrPessoaCreditoCausa.EOF = True Then
                        snrPessoaCreditoCausa.Close()
                        Call supSMsgBox("Pessoa não cadastrada como Procurador!", vbExclamation)
                        Cancel = True
                        Exit Sub
                    End If
                    snrPessoaCreditoCausa.Close()
                    ' Rejects a code already used on another row. For example, if row 2 holds 15
                    ' and 15 is typed in row 3, the edit is cancelled. The current row is skipped
                    ' so the same code can be confirmed again.
                    For locContador = 1 To VB6ArrayMethods.UBound6(locSimulacao, 1)
                        If locContador <> Row Then
                            If Trim(locSimulacao(locContador).cdPessoaAdvogado) = Val(Value) And locContador <> Row Then
                                Call supSMsgBox("Código do Procurador já informado!", vbExclamation)
                                Cancel = True
                                Exit Sub
                            End If
                        End If
                    Next

                    ' The typed text is stored as entered, and the name column is filled in right
                    ' away.
                    locSimulacao(Row).cdPessoaAdvogado = Value
                    Me.trgSimulacao.ColumnText(2) = ProcuraPessoa(Trim(locSimulacao(Row).cdPessoaAdvogado))

                End If
            Case 3
                ' The percentage is stored without a range check. Columns 2, 4 and 5 are not
                ' written back.
                locSimulacao(Row).percentual = Value
        End Select

        Me.trgSimulacao.Refresh(0)

        Exit Sub

trgSimulacao_ValidateCell_Error:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

#End Region

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        optOrigem = New VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {optOrigem_000, optOrigem_001})
        MyBase.ObjectIsInitializing = False
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Dispose runs even if disposing the components
        ' container throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
