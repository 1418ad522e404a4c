' Drives a rule editor form with three parts: a tree of groups and the calls under them, read from
' the Chamada table; two virtual grids that edit the selected rule's conditions and assignments;
' and a third grid that lists the rule's stored versions. The grids hold no data themselves. Their
' Fetch events read from the glfCondicoes, glfAtribuicoes and glfHistorico arrays, indexed by grid
' row from 1, and their CellValidate events check each edited cell and write it back into those
' arrays. CellWillChange sets the glfValida flags that CellValidate reads. glfBloqueiaSaidaGrid
' stays True while a cell is failing its checks. Where a handler catches an exception, it passes
' Err to supTrataErro and halts at Stop when that returns True.
Imports VBLibrary

Partial Class frmEditorRegras
    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Image keys given to tree nodes: call nodes use IMG_CHAMADA and group nodes use IMG_GRUPO.
    ''' </summary>
    Private Const IMG_CHAMADA As String = "CHAMADA"
    Private Const IMG_GRUPO As String = "GRUPO"

    ''' <summary>
    ''' Assignment rows shown by trgAtribuicoes, where element N backs grid row N.
    ''' </summary>
    Private glfAtribuicoes() As clsAtribuicao
    ''' <summary>
    ''' Row count given to trgAtribuicoes after a historical version is loaded.
    ''' </summary>
    Private glfAtributosDisponiveis As Short
    Private glfBancoDados As DAODatabase
    ''' <summary>
    ''' Set True at the start of cell validation and cleared only when the checks pass, so a
    ''' rejected cell leaves it set.
    ''' </summary>
    Private glfBloqueiaSaidaGrid As Boolean
    ''' <summary>
    ''' Condition rows shown by trgCondicoes. Index 0 is never displayed, so UBound equals the
    ''' grid's row count.
    ''' </summary>
    Private glfCondicoes() As clsCondicao
    Private glfIntegrador As clsObjetoCOM
    ''' <summary>
    ''' Rules engine consulted for inactive groups, administrator mode and condition value checks.
    ''' </summary>
    Private glfMotor As clsMotorRegras
    ''' <summary>
    ''' Passed as the scroll code each time timScrollTreeView fires.
    ''' </summary>
    Private glfScrollDirection As Integer
    ''' <summary>
    ''' Set by the grid's CellWillChange handler and read by its CellValidate handler to decide
    ''' whether a cell is checked.
    ''' </summary>
    Private glfValidaAtribuicao As Boolean
    Private glfValidaCondicao As Boolean

    ''' <summary>
    ''' Version rows shown by trgHistorico, indexed by grid row.
    ''' </summary>
    Private glfHistorico() As tyfHistorico

    'Controls
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        ' Rebuilds the tree from the Chamada table, ordered by priority and then name. Each row
        ' finds or creates its group node, then adds the call as a child of that group.
        Dim lcvRegra As DAORecordset, fcvNomeGrupo As String, fcvNomeRegra As String, Node As VB6Node, vcm As Object
        fcvNomeGrupo = ""
        fcvNomeRegra = ""
        Try
            ' The screen must be cleared successfully before the tree is reloaded; otherwise a
            ' message is shown and nothing is loaded.
            supVoltaCampo(sbbButtonBar)
            zzzDesabilitaCampos(False)

            If Not zzzLimpaTela(True, False) Then
                zzzMensagemLimpaTela()
                Exit Sub
            End If

            glfBloqueiaSaidaGrid = False

            ' The recordset is read forward only, and it is closed on every exit path below,
            ' including the early exits after a load failure.
            If Not supConsultaSQL("SELECT nmGrupo, nmChamada, nrVersao FROM Chamada" & " ORDER BY nrPrioridade, nmChamada", 512, glfBancoDados, lcvRegra) Then
                Exit Sub
            End If

            Do While Not lcvRegra.EOF
                fcvNomeRegra = lcvRegra("nmChamada").Value
                fcvNomeGrupo = lcvRegra("nmGrupo").Value

                ' Groups are created lazily. The first call seen for a group creates its node, and
                ' later calls reuse it by key.
                Node = zzzRetornaNodePelaChave(fcvNomeGrupo)

                If Node Is Nothing Then
                    Node = tvwRegras.Nodes.Add(Nothing, 2, fcvNomeGrupo, fcvNomeGrupo, IMG_GRUPO, 0)

                    ' A group whose name matches any entry in GruposInativos, ignoring case, is
                    ' drawn in gray text.
                    For Each vcm In glfMotor.GruposInativos
                        If StrComp(vcm, fcvNomeGrupo, vbTextCompare) = 0 Then
                            Node.ForeColor = Drawing.SystemColors.GrayText
                            Exit For
                        End If
                    Next
                End If

                ' With the filter box checked and a filter name set, only the call whose name
                ' matches exactly is added. Group nodes are still created for every row, so groups
                ' with no matching call still appear.
                If (chkFiltro.Value = VBRUN.CheckBoxConstants.vbChecked And glfChamadaFiltro <> "") Then
                    If (fcvNomeRegra = glfChamadaFiltro) Then
                        Node = tvwRegras.Nodes.Add(Node, 4, fcvNomeRegra, fcvNomeRegra, IMG_CHAMADA, 0)
                        ' The node's Tag keeps the call's version number from the query.
                        Node.Tag = lcvRegra("nrVersao").Value

                        ' Loads the call's rules under its node. The first failure aborts the
                        ' whole rebuild, leaving the tree partly filled.
                        If Not zzzCarregaRegras(Node.Key, Node) Then
                            supSMsgBox("Não foi possível carregar a regra.", vbExclamation)
                            lcvRegra.Close()
                            Exit Sub
                        End If
                    End If
                Else
                    Node = tvwRegras.Nodes.Add(Node, 4, fcvNomeRegra, fcvNomeRegra, IMG_CHAMADA, 0)
                    Node.Tag = lcvRegra("nrVersao").Value

                    If Not zzzCarregaRegras(Node.Key, Node) Then
                        supSMsgBox("Não foi possível carregar a regra.", vbExclamation)
                        lcvRegra.Close()
                        Exit Sub
                    End If
                End If

                lcvRegra.MoveNext()
            Loop

            lcvRegra.Close()
            ' Leaves only the unused element 0, so the conditions array is empty until rows are
            ' inserted.
            ReDim glfCondicoes(0)

        Catch e As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Routes named toolbar actions to their handlers. An event name not listed here is ignored.
    ''' </summary>
    Private Sub sbbButtonBar_OutrosEventos(parEvento As String) Handles sbbButtonBar.OutrosEventos
        Try
            Select Case parEvento
                Case "Duplica"
                    zzzDuplica()
                Case "Importa"
                    zzzImporta()
                Case "Exporta"
                    zzzExporta()
                Case "Novo"
                    zzzNovo()
                Case "Filtro"
                    zzzFiltro()
                Case "Valida"
                    zzzValida()
                Case "Visualiza"
                    zzzVisualiza()
            End Select

        Catch e As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub
    Private Sub timScrollTreeView_Timer() Handles timScrollTreeView.Timer
        ' Sends the Windows vertical-scroll message to the tree, so it keeps scrolling one step
        ' per timer tick in the direction held in glfScrollDirection.
        SendMessage(tvwRegras.hWnd, &H115, glfScrollDirection, 0)
    End Sub
    ''' <summary>
    ''' Looks up a value for the current assignment row's field. This runs only when a rule node is
    ''' selected and an integrator object exists.
    ''' </summary>
    Private Sub trgAtribuicoes_ButtonClickExt(Col As Short) Handles trgAtribuicoes.ButtonClickExt
        Dim fcvValor As String
        fcvValor = ""

        Try
            If Not zzzEhRegra(tvwRegras.SelectedItem) Then
                Exit Sub
            End If

            If Not glfIntegrador Is Nothing Then
                zzzProduto.ConsultaTabela(glfAtribuicoes(trgAtribuicoes.RowIndex).Campo, fcvValor)

                If fcvValor <> "" Then
                    ' A non-empty result is written into the cell, and Tab is sent so the grid
                    ' moves on from the cell as if the user had typed the value.
                    trgAtribuicoes.Text = fcvValor

                    supSendKeys("{TAB}", False)
                End If
            End If
        Catch e As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub
    Private Sub trgAtribuicoes_ColumnChange() Handles trgAtribuicoes.ColumnChange
        zzzAtualizaConsultaAtribuicoes()
    End Sub
    Private Sub trgAtribuicoes_Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String) Handles trgAtribuicoes.Fetch
        Try
            ' Rows that are not editable get no text, so the grid shows them blank. Column 1 shows
            ' the description, column 2 the value and column 3 the value's description.
            If Not glfAtribuicoes(Row).Editavel Then
                Exit Sub
            End If

            Select Case Col
                Case 1
                    Value = glfAtribuicoes(Row).Descricao
                Case 2
                    Value = glfAtribuicoes(Row).Valor
                Case 3
                    Value = glfAtribuicoes(Row).DescricaoValor
            End Select
        Catch e As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Only column 3 gets a tooltip: the full value description, which may not fit in the cell.
    ''' </summary>
    Private Sub trgAtribuicoes_FetchToolTip(Row As Integer, Col As Short, ColumnText As String, ByRef Value As String) Handles trgAtribuicoes.FetchToolTip
        Try
            Select Case Col
                Case 3
                    Value = glfAtribuicoes(Row).DescricaoValor
            End Select
        Catch e As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub
    Private Sub trgAtribuicoes_GotFocus() Handles trgAtribuicoes.GotFocus
        ' Records which grid owns the focus in the tab control's Tag and shows the first tab.
        ocxAbas.Tag = trgAtribuicoes.Name
        ocxAbas.Tab = 0
    End Sub
    Private Sub trgAtribuicoes_RowChange() Handles trgAtribuicoes.RowChange
        zzzAtualizaConsultaAtribuicoes()
    End Sub
    ''' <summary>
    ''' Checks an edited assignment cell and writes it back to glfAtribuicoes. Skipped when
    ''' CellWillChange turned validation off, or when the row is not editable.
    ''' </summary>
    Private Sub trgAtribuicoes_CellValidate(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgAtribuicoes.CellValidate
        Try
            If Not glfValidaAtribuicao Then
                Exit Sub
            End If

            If Not glfAtribuicoes(Row).Editavel Then
                Exit Sub
            End If

            'Flag para permitir ou não sair do grid.
            glfBloqueiaSaidaGrid = True

            'Realiza as validações de acordo com a coluna
            Select Case Col
                Case 1 'Campo
                    ' Column 1 only stores the new field name, calling zzzPermiteGravacao when it
                    ' differs.
                    If glfAtribuicoes(Row).Campo <> Value Then
                        zzzPermiteGravacao("")
                    End If

                    'Atualiza o campo
                    glfAtribuicoes(Row).Campo = Value

                Case 2 'Valor
                    ' For the value column, the value is checked three ways in order: it must not
                    ' be empty, it must match the field's type, and it must pass the integrator's
                    ' check when an integrator exists. Any failure cancels the edit and leaves the
                    ' exit block set.
                    If Value = "" Then
                        supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation)
                        Cancel = True

                        ocxAbas.Tab = 0

                        Exit Sub
                    End If

                    If Not zzzValidaTipoCampo(glfAtribuicoes(Row).Tipo, Value) Then
                        Cancel = True
                    End If

                    'Visto que aqui não existe um motor de regras instanciado,
                    'devemos formar a coleção e no evento de saída de campo executar
                    'as validações no integrador
                    If Not Cancel And Not glfIntegrador Is Nothing Then
                        Call zzzProduto.ValidaCampo(glfAtribuicoes(Row).Campo, Value, Cancel)
                    End If

                    'Emite mensagem de erro
                    If Cancel Then
                        supSMsgBox("Valor informado é inválido para esse campo.", vbExclamation)

                        Exit Sub
                    End If

                    ' Only a changed value recomputes its description and repaints the row. Either
                    ' way, the value is stored.
                    If glfAtribuicoes(Row).Valor <> Value Then
                        Call zzzPermiteGravacao("")

                        'Atualiza a descrição do campo
                        glfAtribuicoes(Row).DescricaoValor = zzzCarregaDescricaoAtribuicao(glfAtribuicoes(Row).Campo, Value)

                        'Refresh do grid.
                        trgAtribuicoes.RefreshRow = Row
                    End If

                    glfAtribuicoes(Row).Valor = Value
            End Select

            glfBloqueiaSaidaGrid = False

        Catch e As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub
    Private Sub trgAtribuicoes_CellWillChange(ByRef Row As Integer, ByRef Col As Short, ByRef Proxima As Boolean, ByRef Cancel As Boolean) Handles trgAtribuicoes.CellWillChange
        ' Validation runs when moving to another row, or to the same or a later column. Moving
        ' back within a row skips it. For example, from row 2 column 2 to row 2 column 1 gives
        ' False, and to row 3 column 1 gives True.
        glfValidaAtribuicao = (Row <> trgAtribuicoes.RowIndex) Or (Col >= trgAtribuicoes.ColumnIndex)
    End Sub
    ''' <summary>
    ''' Column 3, the field column, opens a field lookup. Any other column opens a table lookup with
    ''' empty table and return arguments.
    ''' </summary>
    Private Sub trgCondicoes_ButtonClickExt(Col As Short) Handles trgCondicoes.ButtonClickExt
        Try
            If Col = 3 Then
                If Not zzzConsultaCampo(Col) Then
                    supSMsgBox("Não foi possível realizar a consulta do campo.", vbExclamation)
                End If
            Else
                Dim fcvTabela As String = ""
                Dim fcvRetorno As String = ""
                If Not zzzConsultaTabela(fcvTabela, fcvRetorno) Then
                    supSMsgBox("Não foi possível realizar a consulta na tabela.", vbExclamation)
                End If
            End If

        Catch e As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub
    Private Sub trgCondicoes_ColumnChange() Handles trgCondicoes.ColumnChange
        ' Refreshes the condition grid's lookup button for the new cell.
        zzzAtualizaBotaoConsultaConidcoes()
    End Sub
    Private Sub trgCondicoes_RowDelete(Row As Integer) Handles trgCondicoes.RowDelete
        Dim vlfRow As Short, lcvGravaPermitido As Boolean
        Try
            ' Fixed rules cannot lose conditions unless the engine is in administrator mode.
            If Not glfMotor.ModoAdministrador And chkFixa.Value = VBRUN.CheckBoxConstants.vbChecked Then Exit Sub

            ' Removing a row marks the rule changed only when that row had a Se/Então keyword.
            lcvGravaPermitido = (glfCondicoes(Row).Condicao <> "")

            If trgCondicoes.RowIndex > 0 Then
                ' Shifts every row after the current grid row up by one, field by field, which
                ' overwrites the current row. The last element is then dropped. For example, with
                ' 4 rows and row 2 current, rows 3 and 4 move to 2 and 3, and the array shrinks to
                ' UBound 3.
                For vlfRow = (trgCondicoes.RowIndex + 1) To trgCondicoes.Rows
                    glfCondicoes(vlfRow - 1).Condicao = glfCondicoes(vlfRow).Condicao
                    glfCondicoes(vlfRow - 1).Abre = glfCondicoes(vlfRow).Abre
                    glfCondicoes(vlfRow - 1).Campo = glfCondicoes(vlfRow).Campo
                    glfCondicoes(vlfRow - 1).Descricao = glfCondicoes(vlfRow).Descricao
                    glfCondicoes(vlfRow - 1).Tipo = glfCondicoes(vlfRow).Tipo
                    glfCondicoes(vlfRow - 1).Operador = glfCondicoes(vlfRow).Operador
                    glfCondicoes(vlfRow - 1).Valor = glfCondicoes(vlfRow).Valor
                    glfCondicoes(vlfRow - 1).DescricaoValor = glfCondicoes(vlfRow).DescricaoValor
                    glfCondicoes(vlfRow - 1).Fecha = glfCondicoes(vlfRow).Fecha
                Next

                ReDim Preserve glfCondicoes(VB6ArrayMethods.UBound6(glfCondicoes, 1) - 1)

                ' Whatever row becomes first must start the rule, so it is forced to "If".
                If Row = 1 And VB6ArrayMethods.UBound6(glfCondicoes, 1) > 0 Then
                    glfCondicoes(1).Condicao = "If"
                End If

                ' Deleting the last condition inserts a blank one, so the grid always keeps at
                ' least one row.
                If VB6ArrayMethods.UBound6(glfCondicoes, 1) = 0 Then
                    Call trgCondicoes_RowInsert(1)
                Else
                    trgCondicoes.Rows = VB6ArrayMethods.UBound6(glfCondicoes, 1)
                End If

                If lcvGravaPermitido Then
                    zzzPermiteGravacao("")
                End If
            End If
        Catch e As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub
    Private Sub trgCondicoes_Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String) Handles trgCondicoes.Fetch
        Try
            ' Rows past the array's end, such as a row the grid shows before insertion completes,
            ' are left blank.
            If Row > VB6ArrayMethods.UBound6(glfCondicoes, 1) Then Exit Sub

            Select Case Col
                Case 1
                    Value = glfCondicoes(Row).Condicao
                Case 2
                    Value = glfCondicoes(Row).Abre
                Case 3
                    Value = glfCondicoes(Row).Descricao
                Case 4
                    Value = glfCondicoes(Row).Operador
                Case 5
                    Value = glfCondicoes(Row).Valor
                Case 6
                    Value = glfCondicoes(Row).DescricaoValor
                Case 7
                    Value = glfCondicoes(Row).Fecha
            End Select
        Catch e As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Tooltips show the full field description in column 3 and the full value description in
    ''' column 6.
    ''' </summary>
    Private Sub trgCondicoes_FetchToolTip(Row As Integer, Col As Short, ColumnText As String, ByRef Value As String) Handles trgCondicoes.FetchToolTip
        Try
            If Row > VB6ArrayMethods.UBound6(glfCondicoes, 1) Then Exit Sub

            Select Case Col
                Case 3
                    Value = glfCondicoes(Row).Descricao
                Case 6
                    Value = glfCondicoes(Row).DescricaoValor
            End Select
        Catch e As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub
    Private Sub trgCondicoes_GotFocus() Handles trgCondicoes.GotFocus
        ' Focus on the condition grid blocks leaving it until a cell validates successfully.
        ocxAbas.Tag = trgCondicoes.Name
        glfBloqueiaSaidaGrid = True
        ocxAbas.Tab = 0
    End Sub
    ''' <summary>
    ''' Appends a blank condition at the end whatever Row is given, then sets the grid's row count
    ''' to the new UBound. For example, UBound 3 becomes 4, and the grid shows 4 rows.
    ''' </summary>
    Private Sub trgCondicoes_RowInsert(Row As Integer) Handles trgCondicoes.RowInsert
        Try
            ReDim Preserve glfCondicoes(VB6ArrayMethods.UBound6(glfCondicoes, 1) + 1)

            glfCondicoes(VB6ArrayMethods.UBound6(glfCondicoes, 1)) = New clsCondicao()

            trgCondicoes.Rows = VB6ArrayMethods.UBound6(glfCondicoes, 1)
        Catch e As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub
    Private Sub trgCondicoes_LostFocus() Handles trgCondicoes.LostFocus
        ' Stores the grid's name as a literal in the tab control's Tag.
        ocxAbas.Tag = "trgCondicoes"
    End Sub
    Private Sub trgCondicoes_RowChange() Handles trgCondicoes.RowChange
        zzzAtualizaBotaoConsultaConidcoes()
    End Sub
    ''' <summary>
    ''' Whole-grid validation on leaving. It is skipped for column 0, and for a column allowed to be
    ''' left empty that is empty. Otherwise it fails when zzzValidaCamposObrigatorios reports
    ''' missing required content.
    ''' </summary>
    Private Sub trgCondicoes_Validate(ByRef Cancel As Boolean) Handles trgCondicoes.Validate
        If trgCondicoes.ColumnIndex = 0 Then Exit Sub

        If trgCondicoes.ColumnLeaveIfEmpty(trgCondicoes.ColumnIndex) And (trgCondicoes.ColumnText(trgCondicoes.ColumnIndex) = "") Then Exit Sub

        If Not zzzValidaCamposObrigatorios() Then
            Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Checks an edited condition cell and writes it back to glfCondicoes. Column 6 is a
    ''' display-only value description and has no case here.
    ''' </summary>
    Private Sub trgCondicoes_CellValidate(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgCondicoes.CellValidate
        Dim lcvExpressao As String
        lcvExpressao = ""

        Try
            ' An empty cell reached by moving backwards skips checks once. The flag is reset so
            ' that the next cell is checked normally.
            If Not glfValidaCondicao And Value = "" Then
                glfValidaCondicao = True

                Exit Sub
            End If

            'Flag para permitir ou não sair do grid.
            glfBloqueiaSaidaGrid = True

            'Realiza as validações de acordo com a coluna
            Select Case Col
                Case 1 'Se / Então
                    ' Only row 1 may hold "If", compared without case. Every later row must use
                    ' another keyword.
                    If Row = 1 Then
                        If UCase(Value) <> "IF" Then
                            supSMsgBox("A  regra deve ser iniciada com ""Se"".", vbExclamation)
                            Cancel = True

                            Exit Sub
                        End If
                    Else
                        If UCase(Value) = "IF" Then
                            supSMsgBox("Não pode haver ""Se"" no meio da regra.", vbExclamation)
                            Cancel = True

                            Exit Sub
                        End If
                    End If

                    If glfCondicoes(Row).Condicao <> Value Then
                        Call zzzPermiteGravacao("CONDICAO")
                    End If

                    glfCondicoes(Row).Condicao = Value

                Case 2 'Abre
                    ' The comparison uses the trimmed value, but the untrimmed value is what gets
                    ' stored.
                    If glfCondicoes(Row).Abre <> Trim(Value) Then
                        Call zzzPermiteGravacao("")
                    End If

                    glfCondicoes(Row).Abre = Value

                Case 3 'Campo
                    If Trim(Value) = "" Then
                        supSMsgBox("Esta coluna tem conteúdo obrigatório.", vbExclamation)
                        Cancel = True

                        ocxAbas.Tab = 0

                        Exit Sub
                    End If

                    ' Only the description is compared here, and Campo itself is not assigned in
                    ' this case. The type is then re-read from the row's current Campo, and the
                    ' row repaints only if that type changed.
                    If glfCondicoes(Row).Descricao <> Trim(Value) Then
                        Call zzzPermiteGravacao("CAMPO")
                    End If

                    lcvExpressao = zzzObtemTipo(glfCondicoes(Row).Campo)

                    If glfCondicoes(Row).Tipo <> lcvExpressao Then
                        glfCondicoes(Row).Tipo = lcvExpressao

                        'Refresh do grid.
                        trgCondicoes.RefreshRow = Row
                    End If

                Case 4 'Operador
                    If Trim(Value) = "" Then
                        supSMsgBox("Esta coluna tem conteúdo obrigatório.", vbExclamation)
                        Cancel = True

                        ocxAbas.Tab = 0

                        Exit Sub
                    End If

                    ' An unchanged operator clears the exit block and ends validation at once.
                    If glfCondicoes(Row).Operador = Value Then
                        glfBloqueiaSaidaGrid = False
                        Exit Sub
                    End If

                    Call zzzPermiteGravacao("OPERADOR")

                    lcvExpressao = glfCondicoes(Row).Tipo

                    'Tags do Motor de Regras
                    'é apenas igual ou diferente.
                    If lcvExpressao = VariantType.Array And Value <> "=" And Value <> "<>" Then
                        Cancel = True
                    ElseIf InStr(Value, "*") > 0 And lcvExpressao <> VariantType.String Then
                        Cancel = True
                    End If

                    If Cancel Then
                        supSMsgBox("Operador inválido para esse campo.", vbExclamation)

                        Exit Sub
                    End If

                    glfCondicoes(Row).Operador = Value

                Case 5 'Valor
                    If Trim(Value) = "" Then
                        supSMsgBox("Esta coluna tem conteúdo obrigatório.", vbExclamation)
                        Cancel = True

                        ocxAbas.Tab = 0

                        Exit Sub
                    End If

                    ' A value must be non-empty, match the field's type and pass the engine's
                    ' OnValidaCampo, in that order. The engine is consulted only when the type
                    ' check passed.
                    If Not zzzValidaTipoCampo(glfCondicoes(Row).Tipo, Value) Then
                        Cancel = True
                    End If

                    If Not Cancel Then Call glfMotor.OnValidaCampo(glfCondicoes(Row).Campo, Value, Cancel)

                    If Cancel Then
                        supSMsgBox("Valor informado é inválido para esse campo.", vbExclamation)

                        ocxAbas.Tab = 0

                        Exit Sub
                    End If

                    ' As with assignments, only a changed value recomputes its description and
                    ' repaints the row before it is stored.
                    If glfCondicoes(Row).Valor <> Value Then
                        Call zzzPermiteGravacao("VALOR")

                        'Atualiza a descrição do campo
                        glfCondicoes(Row).DescricaoValor = zzzCarregaDescricaoCondicao(glfCondicoes(Row).Campo, Value)

                        'Refresh do grid.
                        trgCondicoes.RefreshRow = Row
                    End If

                    glfCondicoes(Row).Valor = Value

                Case 7 'Fecha
                    If glfCondicoes(Row).Fecha <> Trim(Value) Then
                        Call zzzPermiteGravacao("")
                    End If

                    glfCondicoes(Row).Fecha = Value
            End Select

            ' This is reached only when the column's checks finish without an early exit. An
            ' early exit for a rejected cell keeps the flag set and the grid cannot be left.
            glfBloqueiaSaidaGrid = False

        Catch e As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub
    Private Sub trgCondicoes_CellWillChange(ByRef Row As Integer, ByRef Col As Short, ByRef Proxima As Boolean, ByRef Cancel As Boolean) Handles trgCondicoes.CellWillChange
        ' Moving back to an earlier column on the same row turns off the next empty-cell check.
        ' Any other move blocks leaving the grid and turns validation on.
        If (Row = trgCondicoes.RowIndex) And (Col < trgCondicoes.ColumnIndex) Then
            glfValidaCondicao = False

            Exit Sub
        End If

        glfBloqueiaSaidaGrid = True

        glfValidaCondicao = True
    End Sub
    ''' <summary>
    ''' Loads the version picked in the history grid for the selected rule. Quotes in the node key
    ''' are doubled to keep the SQL literal intact.
    ''' </summary>
    Private Sub trgHistorico_DblClick() Handles trgHistorico.DblClick
        Dim fcvVersao As Short, lcvRevisaoAtual As DAORecordset
        Try
            If Not supConsultaSQL("SELECT cdRegra, nrVersao" &
                                  " FROM RegraHistorico" &
                                  " WHERE nrVersao = " & glfHistorico(trgHistorico.RowIndex).Versao &
                                  " AND cdRegra = '" & Replace(tvwRegras.SelectedItem.Key, "'", "''") & "'",
                                  512, glfBancoDados, lcvRevisaoAtual) Then
                Exit Sub
            End If

            If Not lcvRevisaoAtual.EOF Then
                fcvVersao = lcvRevisaoAtual("nrVersao").Value

                ' A load failure closes the recordset and leaves the form as it was.
                If Not zzzCarrega(lcvRevisaoAtual("cdRegra").Value, lcvRevisaoAtual("nrVersao").Value) Then
                    lcvRevisaoAtual.Close()

                    Exit Sub
                End If

                ' fcvVersao stays 0 when the history query returns no row.
                trgAtribuicoes.Rows = glfAtributosDisponiveis
            End If

            lcvRevisaoAtual.Close()

            'Modifiquei a query só retorna a última versão senão a regra ativa
            'que não é a última versão não é habilitada
            If Not glfMotor.ModoAdministrador Then
                If Not supConsultaSQL("SELECT nrVersao" &
                                      " FROM Regra" &
                                      " WHERE cdRegra = '" & Replace(tvwRegras.SelectedItem.Key, "'", "''") & "'",
                                  512, glfBancoDados, lcvRevisaoAtual) Then
                    Exit Sub
                End If

                If Not lcvRevisaoAtual.EOF Then
                    chkAtiva.Enabled = (chkFixa.Value = VBRUN.CheckBoxConstants.vbUnchecked) Or (fcvVersao = lcvRevisaoAtual("nrVersao").Value)
                End If

                lcvRevisaoAtual.Close()
            End If

            ' Returns to the first tab and records the name field as the focus owner in the tab
            ' control's Tag.
            ocxAbas.Tab = 0
            ocxAbas.Tag = mskNomeRegra.Name
        Catch e As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Columns are name, version, date and time, user and group. Rows past the array's end stay
    ''' blank.
    ''' </summary>
    Private Sub trgHistorico_Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String) Handles trgHistorico.Fetch
        Try
            If Row > VB6ArrayMethods.UBound6(glfHistorico, 1) Then Exit Sub

            Select Case Col
                Case 1
                    Value = glfHistorico(Row).Nome
                Case 2
                    Value = glfHistorico(Row).Versao
                Case 3
                    Value = glfHistorico(Row).DataHora
                Case 4
                    Value = glfHistorico(Row).Usuario
                Case 5
                    Value = glfHistorico(Row).Grupo
            End Select
        Catch e As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub
    Private Sub trgHistorico_GotFocus() Handles trgHistorico.GotFocus
        ' Focus on the history grid brings its tab, index 2, to the front.
        ocxAbas.Tab = 2
    End Sub
End Class
