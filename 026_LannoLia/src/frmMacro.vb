' Provides the editor window for macros, which are named lists of recorded actions. The tvwMacro
' tree lists the macros that are not marked deleted, and tvwAcoes lists the actions of the
' selected macro, with Sequencia blocks nested. The trgOpcoes grid edits one macro or action at a
' time. Its Tag holds a pipe-separated list whose element 0 is "Macro" or "Acao" and whose element
' r names the field shown on grid row r. All editing goes through glfMacro, whose Macros container
' and the nested "Acoes" container keep a current row, so the selection handlers must set those
' indexes before any field is read or written. Any change sets glfAlterado, which blocks running
' and debugging until the macros are saved.
Imports VBLibrary

Friend Class frmMacro

    ''' <summary>
    ''' Unsaved-changes flag. It is set only through zzzMacroAlterada, which also adds " *" to the
    ''' caption, and it is checked before Executar and Depurar.
    ''' </summary>
    Private glfAlterado As Boolean
    ''' <summary>
    ''' Two-row lookup of grid texts keyed by field name. Row 1 holds the short labels and row 2
    ''' holds the help texts. It is filled by zzzOpcoesInicializa.
    ''' </summary>
    Private glfOpcoes As clsContainer
    ''' <summary>
    ''' Macro model holding the Macros container and each macro's "Acoes" container. zzzLimpaTela
    ''' replaces it, which discards any unsaved edits.
    ''' </summary>
    Private glfMacro As clsMacro

    ''' <summary>
    ''' Appends one action per list entry to the current macro. Each entry is split on "|"; temp(1)
    ''' becomes the form name, temp(2) the field name, and temp(3) a letter that picks the action
    ''' type.
    ''' </summary>
    Friend Sub InsereListaAcao(ByVal parLista() As String)
        'INSERE AS AÇÕES DE UMA LISTA
        'CONSTRUIDA EM XML E EXPORTADAS PELO DREAMWEAVER

        Try
            Dim i As Short
            Dim temp() As String
            Dim lcoAcoes As clsContainer

            ' The container is fetched once, and every new action is written through it. This
            ' relies on NovaAcao leaving the container positioned on the action it just added.
            lcoAcoes = glfMacro.Macros.Fields("Acoes").AsObject

            ' Entries are read from index 1 up to the upper bound of the array.
            For i = 1 To VB6ArrayMethods.UBound6(parLista, 1)
                'Quebra a String [Tipo_Acao|TB_PESSOA|ID_PESSOA|F|NOME_PESSOA]
                temp = VB6Methods.Split6(parLista(i), "|", -1, CompareMethod.Binary)

                ' The action is created as Nenhum with an empty value, and the Select below then
                ' sets its real type. A letter that matches no case leaves the action as Nenhum.
                glfMacro.NovaAcao(enuMacroAcao.MacroAcaoNenhum, "")

                lcoAcoes.Fields("NomeFormulario").AsString = temp(1)
                lcoAcoes.Fields("NomeCampo").AsString = temp(2)
                ' Example: "X|TB_PESSOA|ID_PESSOA|D" gives NomeFormulario TB_PESSOA, NomeCampo
                ' ID_PESSOA, type Digitacao, Valor ID_PESSOA and TipoValor Campo.
                Select Case temp(3)
                    Case "D"
                        lcoAcoes.Fields("Tipo").AsInteger = enuMacroAcao.MacroAcaoDigitacao
                        lcoAcoes.Fields("Valor").AsString = temp(2)
                        lcoAcoes.Fields("TipoValor").AsInteger = enuMacroTipoValor.MacroTipoValorCampo
                    Case "S"
                        lcoAcoes.Fields("Tipo").AsInteger = enuMacroAcao.MacroAcaoCaixaCombo
                        lcoAcoes.Fields("Valor").AsString = temp(2)
                        lcoAcoes.Fields("TipoValor").AsInteger = enuMacroTipoValor.MacroTipoValorCampo
                    Case "T"
                        lcoAcoes.Fields("Tipo").AsInteger = enuMacroAcao.MacroAcaoAtalho
                    Case "E"
                        lcoAcoes.Fields("Tipo").AsInteger = enuMacroAcao.MacroAcaoSequencia
                        ' A Sequencia action takes its data source from the second element, the
                        ' same value that was stored as the form name.
                        lcoAcoes.Fields("FonteDados").AsString = temp(1)
                    Case "F"
                        lcoAcoes.Fields("Tipo").AsInteger = enuMacroAcao.MacroAcaoFimSequencia
                    Case "G"
                        lcoAcoes.Fields("Tipo").AsInteger = enuMacroAcao.MacroAcaoGrid
                        lcoAcoes.Fields("Valor").AsString = temp(2)
                        lcoAcoes.Fields("TipoValor").AsInteger = enuMacroTipoValor.MacroTipoValorCampo
                End Select
            Next i
            ' Rebuilds the action tree once after all entries are added, which also renumbers
            ' Ordem from 1 to n.
            zzzAtualizaListaAcoes()

        Catch ex As Exception
            ' Every handler in this form reports failures through supTrataErro and halts in the
            ' debugger only when that call returns True.
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Private Sub Form_Load() Handles MyBase.Load

        Try
            supAtribuiIcone(Me)
            supCentralizaForm(Me)

            ' The grid texts must exist before zzzLimpaTela builds the lists, because selection
            ' handlers read glfOpcoes.
            zzzOpcoesInicializa()
            zzzLimpaTela()

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Private Sub mnuNovoAtalho_Click() Handles mnuNovoAtalho.Click
        zzzNovaAcao(enuMacroAcao.MacroAcaoAtalho)
    End Sub

    Private Sub mnuNovoAtalhoGrava_Click() Handles mnuNovoAtalhoGrava.Click
        ' The shortcut menu items differ only in the preset Valor they give the new Atalho action.
        zzzNovaAcao(enuMacroAcao.MacroAcaoAtalho, "%{G}")
    End Sub

    Private Sub mnuNovoAtalhoLimpa_Click() Handles mnuNovoAtalhoLimpa.Click
        zzzNovaAcao(enuMacroAcao.MacroAcaoAtalho, "%{L}")
    End Sub

    Private Sub mnuNovoAtalhoTab_Click() Handles mnuNovoAtalhoTab.Click
        zzzNovaAcao(enuMacroAcao.MacroAcaoAtalho, "{TAB}")
    End Sub

    Private Sub mnuNovoComboBox_Click() Handles mnuNovoComboBox.Click
        zzzNovaAcao(enuMacroAcao.MacroAcaoCaixaCombo)
    End Sub

    Private Sub mnuNovoDigita_Click() Handles mnuNovoDigita.Click
        zzzNovaAcao(enuMacroAcao.MacroAcaoDigitacao)
    End Sub

    Private Sub mnuNovoFimSequencia_Click() Handles mnuNovoFimSequencia.Click
        zzzNovaAcao(enuMacroAcao.MacroAcaoFimSequencia)
    End Sub

    Private Sub mnuNovoGrid_Click() Handles mnuNovoGrid.Click
        zzzNovaAcao(enuMacroAcao.MacroAcaoGrid)
    End Sub

    Private Sub mnuNovoMouse_Click() Handles mnuNovoMouse.Click
        zzzNovaAcao(enuMacroAcao.MacroAcaoMouse)
    End Sub

    Private Sub mnuNovoMsgBox_Click() Handles mnuNovoMsgBox.Click
        zzzNovaAcao(enuMacroAcao.MacroAcaoMensagem)
    End Sub

    Private Sub mnuNovoSequencia_Click() Handles mnuNovoSequencia.Click
        zzzNovaAcao(enuMacroAcao.MacroAcaoSequencia)
    End Sub

    ''' <summary>
    ''' Deletion is logical: the macro is only flagged with Excluida = 1. The list rebuild then
    ''' hides it, and the flag is written only when the macros are saved.
    ''' </summary>
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        Try
            If supConfirmaExclusao() = False Then Exit Sub
            'Exclusão Lógica
            glfMacro.Macros.Fields("Excluida").AsInteger = 1
            zzzAtualizaListaMacros()
            zzzMacroAlterada(True)
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Saves all macros, then resets the screen, which rebuilds the model and clears the unsaved
    ''' flag.
    ''' </summary>
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Try
            glfMacro.Grava()
            zzzLimpaTela()
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Try
            zzzLimpaTela()
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        Dim lngItemNode As Short
        Dim strFormData As String = ""
        Dim objMacro As frmMacroAcao
        Dim objTemp As frmMacroAcao
        Dim lcoAcoes As clsContainer

        objMacro = New frmMacroAcao()
        objTemp = New frmMacroAcao()
        Try
            Select Case parEvento
                Case "Novo"
                    ' A new macro enables Grava at once, and its container index is used as the
                    ' node to select.
                    glfMacro.NovaMacro("Novo Item", "", 0)
                    sbbButtonBar.ButtonEnabled("Grava") = True
                    zzzAtualizaListaMacros(CShort(glfMacro.Macros.Index))
                    tvwMacro.Nodes.Item("M" & glfMacro.Macros.Index).Selected = True
                Case "Adicionar Ação"
                    zzzNovaAcao(enuMacroAcao.MacroAcaoNenhum)
                Case "Remove Ação"
                    ' Action node keys are "A" followed by the action's container index, so
                    ' stripping the first character yields the row to delete.
                    lngItemNode = CShort(Mid(tvwAcoes.SelectedItem.Key, 2))
                    glfMacro.Macros.Fields("Acoes").AsObject.Index = lngItemNode
                    glfMacro.Macros.Fields("Acoes").AsObject.Delete()
                    ' After deleting the last node, selection moves back one position; otherwise
                    ' the same position now shows the next action.
                    zzzAtualizaListaAcoes(CShort(If(lngItemNode = tvwAcoes.Nodes.Count, lngItemNode - 1, lngItemNode)))
                Case "Duplicar Ação"
                    ' Copies every field of the current action into a new one. Its Ordem is set to
                    ' the selected node's position so that sorting places the copy beside the
                    ' original, and the rebuild renumbers Ordem afterwards.
                    lcoAcoes = glfMacro.Macros.Fields("Acoes").AsObject
                    glfMacro.IncluiAcao(lcoAcoes, 0, CShort(lcoAcoes.Fields("Tipo").AsInteger), lcoAcoes.Fields("NomeFormulario").AsString, lcoAcoes.Fields("NomeCampo").AsString, lcoAcoes.Fields("FonteDados").AsString, lcoAcoes.Fields("Valor").AsString, CShort(lcoAcoes.Fields("TipoValor").AsInteger), lcoAcoes.Fields("Espera").AsInteger, lcoAcoes.Fields("Condicoes").AsString, CBool(lcoAcoes.Fields("Excecao").AsInteger), lcoAcoes.Fields("TipoDado").AsString)
                    If Not tvwAcoes.SelectedItem Is Nothing Then
                        lcoAcoes.Fields("Ordem").AsInteger = tvwAcoes.SelectedItem.Index
                    End If
                    lcoAcoes.OrderBy("Ordem")
                    zzzAtualizaListaAcoes(CShort(lcoAcoes.Index))
                ' Swaps Ordem with the previous action and re-sorts. Example: with node A3
                ' selected, action 2 goes from Ordem 2 to 3 and action 3 from 3 to 2. This works
                ' because the last rebuild set Ordem equal to the position.
                Case "Move para Cima"
                    lcoAcoes = glfMacro.Macros.Fields("Acoes").AsObject
                    lngItemNode = CShort(Mid(tvwAcoes.SelectedItem.Key, 2))
                    lcoAcoes.Index = CShort(lngItemNode - 1)
                    lcoAcoes.Fields("Ordem").AsInteger += 1
                    lcoAcoes.Index = lngItemNode
                    lcoAcoes.Fields("Ordem").AsInteger -= 1
                    lcoAcoes.OrderBy("Ordem")
                    ' When the two nodes' FullPath values match, only their texts are swapped and
                    ' the selection moves, so the tree is not rebuilt. Otherwise the whole tree is
                    ' rebuilt with the moved action selected.
                    If tvwAcoes.Nodes.Item(lngItemNode).FullPath = tvwAcoes.Nodes.Item(lngItemNode - 1).FullPath Then
                        strFormData = tvwAcoes.Nodes.Item(lngItemNode).Text
                        tvwAcoes.Nodes.Item(lngItemNode).Text = tvwAcoes.Nodes.Item(lngItemNode - 1).Text
                        tvwAcoes.Nodes.Item(lngItemNode - 1).Text = strFormData
                        tvwAcoes.Nodes.Item(lngItemNode - 1).Selected = True
                    Else
                        zzzAtualizaListaAcoes(CShort(lngItemNode - 1))
                    End If
                ' Mirror of Move para Cima: the next action's Ordem drops by one and the selected
                ' action's Ordem rises by one before sorting.
                Case "Move para Baixo"
                    lcoAcoes = glfMacro.Macros.Fields("Acoes").AsObject
                    lngItemNode = CShort(Mid(tvwAcoes.SelectedItem.Key, 2))
                    lcoAcoes.Index = CShort(lngItemNode + 1)
                    lcoAcoes.Fields("Ordem").AsInteger -= 1
                    lcoAcoes.Index = lngItemNode
                    lcoAcoes.Fields("Ordem").AsInteger += 1
                    lcoAcoes.OrderBy("Ordem")
                    If tvwAcoes.Nodes.Item(lngItemNode).FullPath = tvwAcoes.Nodes.Item(lngItemNode + 1).FullPath Then
                        strFormData = tvwAcoes.Nodes.Item(lngItemNode).Text
                        tvwAcoes.Nodes.Item(lngItemNode).Text = tvwAcoes.Nodes.Item(lngItemNode + 1).Text
                        tvwAcoes.Nodes.Item(lngItemNode + 1).Text = strFormData
                        tvwAcoes.Nodes.Item(lngItemNode + 1).Selected = True
                    Else
                        zzzAtualizaListaAcoes(CShort(lngItemNode + 1))
                    End If
                ' Hands recording over to frmMacroAcao and hides this form.
                Case "Gravação"
                    objMacro.Parent = Me
                    objMacro.Gravar()
                    MyBase.Visible = False
                Case "Executar"
                    ' Running uses the saved macros, so running is refused while edits are
                    ' pending.
                    If glfAlterado Then
                        supSMsgBox("Existem alterações pendentes, para executar é necessário Salvar as mesmas.", vbInformation)
                    Else
                        zzzExecuta(False)
                    End If
                Case "Depurar"
                    If glfAlterado Then
                        supSMsgBox("Existem alterações pendentes, para executar é necessário Salvar as mesmas.", vbInformation)
                    Else
                        zzzExecuta(True)
                    End If
                Case "Gerar Tabela"
                    'OBSOLETO - USAR O FORMULÁRIO DE CRIAÇÃO DE TABELAS
                    If glfMacro.Macros.Fields("Acoes").AsObject("FonteDados").AsString <> "" Then
                        objTemp.Parent = Me
                        objTemp.GeraTabela(glfMacro)
                    End If
            End Select
            ' Executar and Depurar keep the current flag; every other event, including
            ' unrecognised ones, marks the macros as changed.
            zzzMacroAlterada(glfAlterado Or (parEvento <> "Executar" And parEvento <> "Depurar"))
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Handles the button in the value column. The result is written to the field named by the
    ''' current grid row, and the macro is flagged as changed only if the text differs.
    ''' </summary>
    Private Sub trgOpcoes_ButtonClick() Handles trgOpcoes.ButtonClick
        Dim lcoMacro As clsContainer
        Dim shtRow As Short
        Dim strOpcao() As String
        Dim strTemp As String = ""

        Try
            ' Tag element 0 selects the container to edit, and the grid row number indexes the
            ' field name.
            strOpcao = VB6Methods.Split6(CStr(trgOpcoes.Tag), "|", -1, CompareMethod.Binary)
            shtRow = CShort(trgOpcoes.RowIndex)

            Select Case strOpcao(0)
                Case "Macro"
                    lcoMacro = glfMacro.Macros
                    ' For a macro, the button opens a folder picker for the log path, starting at
                    ' the current value.
                    strTemp = New clsDialogos() With {
                        .Pasta = lcoMacro.Fields(strOpcao(shtRow)).AsString,
                        .Titulo = "Caminho do arquivo de Log"
                    }.SelecionaPasta(MyBase.hWnd)
                Case "Acao"
                    lcoMacro = glfMacro.Macros.Fields("Acoes").AsObject
                    ' A Mouse action captures a coordinate instead of taking typed text, and the
                    ' field is then read back after the capture.
                    If lcoMacro.Fields("Tipo").AsInteger = enuMacroAcao.MacroAcaoMouse Then
                        supSMsgBox("Após clicar OK, selecione o formulário desejado, posicione o cursor do mouse no alvo e pressione a tecla F12 para capturar a coordenada.", vbInformation)
                        glfMacro.CapturaMouse()
                        strTemp = lcoMacro.Fields(strOpcao(shtRow)).AsString
                    Else
                        ' RetornaPadraoCancelado makes Cancel return the current value, so
                        ' cancelling causes no change and does not set the flag.
                        strTemp = New frmInputBox() With {
                            .Titulo = glfMacro.EnuTextMacroAcaoTipo(lcoMacro.Fields("Tipo").AsInteger),
                            .Rotulo = zzzOpcoesDescricao(strOpcao(shtRow)) & ":",
                            .TamanhoMaximo = 1000,
                            .Padrao = lcoMacro.Fields(strOpcao(shtRow)).AsString,
                            .RetornaPadraoCancelado = True,
                            .Largura = 7200,
                            .Linhas = 5
                        }.MostraJanela
                    End If
            End Select

            If lcoMacro.Fields(strOpcao(trgOpcoes.RowIndex)).AsString <> strTemp Then zzzMacroAlterada(True)
            lcoMacro.Fields(strOpcao(trgOpcoes.RowIndex)).AsString = strTemp
            trgOpcoes.ColumnText(2) = strTemp
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Supplies grid cell text on demand: column 1 shows the field label, and column 2 shows the
    ''' field value. Tipo, TipoValor and Excecao are shown as readable text instead of their stored
    ''' numbers.
    ''' </summary>
    Private Sub trgOpcoes_Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String) Handles trgOpcoes.Fetch
        Dim lcoMacro As clsContainer
        Dim strOpcao() As String

        Try
            strOpcao = VB6Methods.Split6(CStr(trgOpcoes.Tag), "|", -1, CompareMethod.Binary)
            Select Case strOpcao(0)
                Case "Macro"
                    lcoMacro = glfMacro.Macros
                Case "Acao"
                    lcoMacro = glfMacro.Macros.Fields("Acoes").AsContainer
            End Select
            ' Enum-coded fields return early so that the raw number is never shown. Example:
            ' Excecao 0 shows "Não" and any other value shows "Sim".
            If Col = 2 Then
                Select Case strOpcao(Row)
                    Case "Tipo"
                        Value = glfMacro.EnuTextMacroAcaoTipo(lcoMacro.Fields(strOpcao(Row)).AsInteger)
                        Exit Sub
                    Case "TipoValor"
                        Value = glfMacro.EnuTextMacroAcaoTipoValor(lcoMacro.Fields(strOpcao(Row)).AsInteger)
                        Exit Sub
                    Case "Excecao"
                        Value = CStr(IIf(lcoMacro.Fields(strOpcao(Row)).AsInteger = 0, "Não", "Sim"))
                        Exit Sub
                End Select
            End If
            ' Labels come from glfOpcoes row 1 and fall back to the field name itself when the
            ' label is empty.
            If Col = 1 Then
                Value = zzzOpcoesDescricao(strOpcao(Row))
            Else
                Value = lcoMacro.Fields(strOpcao(Row)).AsString
            End If
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Leaving the grid refreshes the selected action node's text and image, so edits made in the
    ''' grid appear in the tree.
    ''' </summary>
    Private Sub trgOpcoes_LostFocus() Handles trgOpcoes.LostFocus
        Dim lcoAcoes As clsContainer
        Try

            ' An empty Tag means no macro or action is loaded; zzzLimpaTela empties it.
            If trgOpcoes.Tag = "" Then Exit Sub
            'ATUALIZA A LABEL DO TREEVIEW DE AÇÕES CASO
            'TENHA ALTERADO ALGUM PARÂMETRO DA AÇÃO
            If VB6Methods.Split6(CStr(trgOpcoes.Tag), "|", -1, CompareMethod.Binary)(0) = "Acao" Then
                lcoAcoes = glfMacro.Macros.Fields("Acoes").AsObject
                tvwAcoes.SelectedItem.Text = glfMacro.AcaoDescricao(lcoAcoes)
                tvwAcoes.SelectedItem.Image = zzzImagemNode(lcoAcoes)
            End If
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Reconfigures the value column for the field on the new row and shows that field's help text.
    ''' The column is first reset to plain text with no mask, no list and no button, so settings
    ''' from the previous row never carry over.
    ''' </summary>
    Private Sub trgOpcoes_RowChange() Handles trgOpcoes.RowChange
        Dim shtItem As Short
        Dim strForm As String = ""
        Dim lcoAcoes As clsContainer
        Dim strTemp() As String

        Try
            'Desabilita a ajuda da ultima coluna
            strTemp = VB6Methods.Split6(CStr(trgOpcoes.Tag), "|", -1, CompareMethod.Binary)
            trgOpcoes.ColumnDataType(2) = PrilaLio.SUGridColumnDataType.Character
            trgOpcoes.ColumnMask(2) = ""
            trgOpcoes.LayoutIndex = 1
            trgOpcoes.ColumnButton(2) = False

            If trgOpcoes.RowIndex > VB6ArrayMethods.UBound6(strTemp, 1) Then
                strForm = CStr(VB6ArrayMethods.UBound6(strTemp, 1))
            Else
                strForm = strTemp(trgOpcoes.RowIndex)
            End If
            lblAjuda.Caption = zzzOpcoesAjuda(strForm)

            ' For actions, the node label and image are refreshed first, then the editor for the
            ' field is chosen.
            Select Case strTemp(0)
                Case "Macro"
                    If strForm = "Log" Then trgOpcoes.ColumnButton(2) = True
                Case "Acao"
                    lcoAcoes = glfMacro.Macros.Fields("Acoes").AsObject
                    tvwAcoes.SelectedItem.Text = glfMacro.AcaoDescricao(lcoAcoes)
                    tvwAcoes.SelectedItem.Image = zzzImagemNode(lcoAcoes)
                    Select Case strForm
                        ' Outside a Sequencia, FonteDados is offered as a list of the data sources
                        ' of the enclosing sequences, read from the action's Path.
                        Case "FonteDados"
                            If lcoAcoes.Fields("Tipo").AsInteger <> enuMacroAcao.MacroAcaoSequencia Then
                                ' Path is the joined key stack, whose element 0 is empty. Example:
                                ' "|A2|A5" has an upper bound of 2, so the list holds "" and the
                                ' FonteDados of actions 2 and 5.
                                strTemp = VB6Methods.Split6(lcoAcoes.Fields("Path").AsString, "|", -1, CompareMethod.Binary)
                                trgOpcoes.LayoutIndex = 2
                                trgOpcoes.VListColumn = 2
                                trgOpcoes.VListCount = CShort(VB6ArrayMethods.UBound6(strTemp, 1) + 1)
                                ' Reading the enclosing actions moves the container's current row,
                                ' so that row is saved here and restored after the loop.
                                lcoAcoes.SaveIndex()
                                trgOpcoes.VListData(1) = ""
                                For shtItem = 1 To VB6ArrayMethods.UBound6(strTemp, 1)
                                    lcoAcoes.Index = CShort(Mid(strTemp(shtItem), 2))
                                    trgOpcoes.VListData(shtItem + 1) = lcoAcoes.Fields("FonteDados").AsString
                                Next
                                lcoAcoes.LoadIndex()
                            End If
                        Case "Tipo"
                            trgOpcoes.LayoutIndex = 2
                            trgOpcoes.VListColumn = 2
                            ' The list holds EnuCount + 1 entries, and entry k shows the text for
                            ' enum value k - 1. CellValidate maps the chosen text back to its
                            ' number over the same range.
                            trgOpcoes.VListCount = CShort(glfMacro.EnuCountMacroAcaoTipo + 1)
                            For shtItem = 1 To trgOpcoes.VListCount
                                trgOpcoes.VListData(shtItem) = glfMacro.EnuTextMacroAcaoTipo(CShort(shtItem - 1))
                            Next
                        Case "Valor"
                            trgOpcoes.ColumnButton(2) = True
                        Case "TipoValor"
                            trgOpcoes.LayoutIndex = 2
                            trgOpcoes.VListColumn = 2
                            trgOpcoes.VListCount = CShort(glfMacro.EnuCountMacroAcaoTipoValor + 1)
                            For shtItem = 1 To trgOpcoes.VListCount
                                trgOpcoes.VListData(shtItem) = glfMacro.EnuTextMacroAcaoTipoValor(CType(shtItem - 1, enuMacroTipoValor))
                            Next
                        Case "Espera"
                            ' Espera accepts only digits, at most eight of them.
                            trgOpcoes.ColumnDataType(2) = PrilaLio.SUGridColumnDataType.Numeric
                            trgOpcoes.ColumnMask(2) = "########"
                        Case "Condicoes"
                            trgOpcoes.ColumnButton(2) = True
                        ' Excecao uses a fixed two-item list, which CellValidate turns back into 0
                        ' or 1.
                        Case "Excecao"
                            trgOpcoes.LayoutIndex = 2
                            trgOpcoes.VListColumn = 2
                            trgOpcoes.VListCount = 2
                            trgOpcoes.VListData(1) = "Não"
                            trgOpcoes.VListData(2) = "Sim"
                    End Select
            End Select
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

    ''' <summary>
    ''' Writes an edited cell back to its field. For actions, readable text is converted back to
    ''' stored numbers: Tipo and TipoValor by scanning every enum value for a matching text, and
    ''' Excecao as "Sim" to 1 and anything else to 0.
    ''' </summary>
    Private Sub trgOpcoes_CellValidate(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgOpcoes.CellValidate
        Dim lcoTemp As clsContainer
        Dim shtItem As Short
        Dim strOpcao() As String

        Try
            strOpcao = VB6Methods.Split6(CStr(trgOpcoes.Tag), "|", -1, CompareMethod.Binary)

            If Col = 2 Then
                Select Case strOpcao(0)
                    Case "Macro"
                        lcoTemp = glfMacro.Macros
                    Case "Acao"
                        lcoTemp = glfMacro.Macros.Fields("Acoes").AsContainer
                        Select Case strOpcao(Row)
                            Case "Tipo"
                                ' If no enum text matches, Value is stored unchanged.
                                For shtItem = 0 To glfMacro.EnuCountMacroAcaoTipo
                                    If Value = glfMacro.EnuTextMacroAcaoTipo(CType(shtItem, enuMacroAcao)) Then
                                        Value = CStr(shtItem)
                                        Exit For
                                    End If
                                Next
                            Case "TipoValor"
                                For shtItem = 0 To glfMacro.EnuCountMacroAcaoTipoValor
                                    If Value = glfMacro.EnuTextMacroAcaoTipoValor(CType(shtItem, enuMacroTipoValor)) Then
                                        Value = CStr(shtItem)
                                        Exit For
                                    End If
                                Next
                            Case "Excecao"
                                Value = CStr(IIf(Value = "Sim", 1, 0))
                        End Select
                End Select
            End If

            ' The change flag is raised only when the stored text actually differs.
            If lcoTemp.Fields(strOpcao(Row)).AsString <> Value Then
                lcoTemp.Fields(strOpcao(Row)).AsString = Value
                zzzMacroAlterada(True)
            End If
            ' Rebuilding the action grid lets a changed Tipo swap in the field list for the new
            ' type.
            If strOpcao(0) = "Acao" Then zzzMontaGridAcao()
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Selects by tree position, which matches the action's container index because the tree is
    ''' built in container order.
    ''' </summary>
    Private Sub tvwAcoes_Click() Handles tvwAcoes.Click
        Try
            If tvwAcoes.SelectedItem IsNot Nothing Then
                zzzSelecionaAcao(CShort(tvwAcoes.SelectedItem.Index))
            End If
            zzzLimpaAjuda()
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Button 2 is the right mouse button. The new-action menu opens only while Adicionar Ação is
    ''' enabled, that is, while a macro is selected.
    ''' </summary>
    Private Sub tvwAcoes_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single) Handles tvwAcoes.MouseDown
        Try
            If Button = 2 Then
                If sbbButtonBar.Buttons("Adicionar Ação").Enabled Then
                    PopupMenu(mnuNovaAcao, VBRUN.MenuControlConstants.vbPopupMenuLeftAlign, Single.MinValue, Single.MinValue, Nothing)
                End If
            End If
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Private Sub tvwAcoes_NodeClick(ByVal Node As VB6Node) Handles tvwAcoes.NodeClick
        Try
            ' Node keys are "A" followed by the container index; the prefix is stripped to get the
            ' action row.
            zzzSelecionaAcao(CShort(Mid(Node.Key, 2)))
            zzzLimpaAjuda()
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Private Sub tvwMacro_Click() Handles tvwMacro.Click
        Try
            If tvwMacro.SelectedItem IsNot Nothing Then
                ' Macro keys are "M" followed by the container index, so the index stays correct
                ' even when deleted macros are hidden.
                zzzSelecionaMacro(CShort(Mid(tvwMacro.SelectedItem.Key, 2)))
            End If
            zzzLimpaAjuda()
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Private Sub tvwMacro_NodeClick(ByVal Node As VB6Node) Handles tvwMacro.NodeClick
        Try
            zzzSelecionaMacro(CShort(Mid(Node.Key, 2)))
            zzzLimpaAjuda()
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the action tree of the current macro and renumbers each action's Ordem to its
    ''' position. It also stores each action's Path, then selects parSelecao, where 0 selects
    ''' nothing.
    ''' </summary>
    Private Sub zzzAtualizaListaAcoes(Optional ByVal parSelecao As Short = 0)
        Dim objNode As VB6Node
        Dim lcoAcoes As clsContainer
        Dim shtItem As Short
        ' strPath is a stack of the keys of the open Sequencia nodes. Element 0 is an empty base
        ' entry, so an upper bound of 0 means top level.
        Dim strPath(0) As String

        Try
            tvwAcoes.Nodes.Clear()
            If tvwMacro.SelectedItem Is Nothing Then Exit Sub
            ' A deleted macro shows no actions.
            If glfMacro.Macros.Fields("Excluida").AsInteger = 1 Then Exit Sub

            lcoAcoes = glfMacro.Macros.Fields("Acoes").AsObject
            For shtItem = 1 To lcoAcoes.Count
                lcoAcoes.Index = shtItem
                ' Keeping Ordem equal to the position is what the move, duplicate and insert
                ' operations rely on before they call OrderBy.
                lcoAcoes.Fields("Ordem").AsInteger = shtItem
                ' A node is added as the last child of the innermost open sequence, or at top
                ' level when none is open.
                If VB6ArrayMethods.UBound6(strPath, 1) > 0 Then
                    objNode = tvwAcoes.Nodes.Add(strPath(VB6ArrayMethods.UBound6(strPath, 1)), VB6TreeNodeRelationshipConstants.tvwChild, "A" & CStr(shtItem), glfMacro.AcaoDescricao(lcoAcoes), 0, 0)
                Else
                    objNode = tvwAcoes.Nodes.Add(Nothing, VB6TreeNodeRelationshipConstants.tvwNext, "A" & CStr(shtItem), glfMacro.AcaoDescricao(lcoAcoes), 0, 0)
                End If
                objNode.Image = zzzImagemNode(lcoAcoes)
                ' Example: inside the sequence with key A2, Path becomes "|A2"; at top level it is
                ' an empty string.
                lcoAcoes.Fields("Path").AsString = Join(strPath, "|")
                objNode.Expanded = True
                ' A Sequencia node is pushed after it is added, so it sits at its parent's level
                ' and the actions that follow become its children.
                If lcoAcoes.Fields("Tipo").AsInteger = enuMacroAcao.MacroAcaoSequencia Then
                    ReDim Preserve strPath(VB6ArrayMethods.UBound6(strPath, 1) + 1)
                    strPath(VB6ArrayMethods.UBound6(strPath, 1)) = objNode.Key
                ElseIf lcoAcoes.Fields("Tipo").AsInteger = enuMacroAcao.MacroAcaoFimSequencia Then
                    ' FimSequencia is added inside its sequence before the stack is popped. An
                    ' unmatched FimSequencia at top level leaves the stack as it is.
                    If VB6ArrayMethods.UBound6(strPath, 1) > 0 Then
                        ReDim Preserve strPath(VB6ArrayMethods.UBound6(strPath, 1) - 1)
                    End If
                End If
                ' The matching node is highlighted, and zzzSelecionaAcao then loads its grid.
                If parSelecao = shtItem Then objNode.Selected = True
            Next shtItem
            zzzSelecionaAcao(parSelecao)
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the macro tree from every macro not flagged Excluida. It first calls
    ''' zzzSelecionaMacro(0) so that all macro and action buttons start disabled.
    ''' </summary>
    Private Sub zzzAtualizaListaMacros(Optional ByVal parSelecao As Short = 0)
        Dim objNode As VB6Node
        Dim intItem As Short
        Dim intContador As Short

        Try
            zzzSelecionaMacro(0)
            tvwMacro.Nodes.Clear()
            tvwAcoes.Nodes.Clear()
            intContador = 1
            For intItem = 1 To glfMacro.Macros.Count
                glfMacro.Macros.Index = intItem
                ' Macros with Excluida = 1 are skipped but keep their container index, so keys
                ' such as "M1" and "M3" can skip a number.
                If glfMacro.Macros.Fields("Excluida").AsInteger <> 1 Then
                    intContador = intContador + 1
                    objNode = tvwMacro.Nodes.Add(Nothing, VB6TreeNodeRelationshipConstants.tvwNext, "M" & intItem, glfMacro.Macros.Fields("Nome").AsString, 0, 0)
                    If intContador = parSelecao Then
                        objNode.Selected = True
                        zzzSelecionaMacro(intContador)
                    End If
                End If
            Next

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Hides this form and runs the selected macro through frmMacroAcao and glfMacro, in debug mode
    ''' when parDebug is True.
    ''' </summary>
    Private Sub zzzExecuta(ByVal parDebug As Boolean)
        Dim objMacro As frmMacroAcao

        objMacro = New frmMacroAcao()
        Try
            MyBase.Visible = False
            objMacro.Parent = Me
            objMacro.Executa(tvwAcoes.Nodes, parDebug)
            ' Debug mode uses a minimum time of 1000 instead of 10, so steps run slower.
            glfMacro.TempoMinimo = If(parDebug, 1000, 10)
            ' The macro is chosen by the selected node's position in tvwMacro.
            glfMacro.Executa(tvwMacro.SelectedItem.Index)
            glbMDI.SetFocus()

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Image numbers start at 1 while action types start at 0. Example: Tipo 3 uses image 4.
    ''' </summary>
    Private Function zzzImagemNode(ByVal parAcoes As clsContainer) As Short
        'ASSOCIA O TIPO DA AÇÃO COM A IMAGEM DA TOOLBAR
        zzzImagemNode = CShort(parAcoes.Fields("Tipo").AsInteger + 1)
    End Function

    Private Sub zzzLimpaAjuda()
        lblAjuda.Caption = ""
    End Sub

    ''' <summary>
    ''' Resets the form to its starting state: no unsaved flag, a new model, an empty grid and
    ''' rebuilt lists with nothing selected.
    ''' </summary>
    Private Sub zzzLimpaTela()
        Try
            zzzMacroAlterada(False)
            ' Replacing the model drops any edits that were not saved.
            glfMacro = Nothing
            glfMacro = New clsMacro()
            'Desativa o Botão grava pois não existe macros selecionadas
            sbbButtonBar.Buttons.Item("Grava").Enabled = False
            trgOpcoes.Clear()
            trgOpcoes.Tag = ""
            trgOpcoes.Rows = 0
            zzzAtualizaListaMacros()
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Sets the change flag and shows it in the caption as a trailing " *".
    ''' </summary>
    Private Sub zzzMacroAlterada(ByVal parAlterada As Boolean)
        glfAlterado = parAlterada
        MyBase.Caption = "Automação de Procedimentos" & CStr(IIf(parAlterada, " *", ""))
    End Sub

    ''' <summary>
    ''' Chooses the grid rows for the current action from its type and stores them in Tag. The row
    ''' count is the number of field names after the "Acao" element.
    ''' </summary>
    Private Sub zzzMontaGridAcao()
        Try
            trgOpcoes.Clear()
            Select Case glfMacro.Macros.Fields("Acoes").AsContainer.Fields("Tipo").AsInteger
                Case enuMacroAcao.MacroAcaoNenhum
                    trgOpcoes.Tag = "Acao|Tipo|Valor"
                Case enuMacroAcao.MacroAcaoLog
                    trgOpcoes.Tag = "Acao|Tipo|NomeFormulario|FonteDados|TipoValor|Valor"
                Case enuMacroAcao.MacroAcaoMensagem
                    trgOpcoes.Tag = "Acao|Tipo|NomeFormulario|Valor|Espera|Condicoes"
                Case enuMacroAcao.MacroAcaoSequencia
                    trgOpcoes.Tag = "Acao|Tipo|NomeFormulario|NomeCampo|FonteDados|Valor|Espera|Condicoes|Excecao"
                Case enuMacroAcao.MacroAcaoFimSequencia
                    trgOpcoes.Tag = "Acao|Tipo|NomeFormulario|Espera"
                Case enuMacroAcao.MacroAcaoMouse
                    trgOpcoes.Tag = "Acao|Tipo|NomeFormulario|Valor|Espera|Condicoes|Excecao"
                ' Types without their own case, such as Digitacao, CaixaCombo, Atalho and Grid,
                ' get the full field list.
                Case Else
                    trgOpcoes.Tag = "Acao|Tipo|NomeFormulario|NomeCampo|FonteDados|TipoValor|Valor|Espera|Condicoes|Excecao|TipoDado"
            End Select

            ' Example: "Acao|Tipo|Valor" splits to an upper bound of 2, so the grid has two rows,
            ' Tipo and Valor.
            trgOpcoes.Rows = VB6ArrayMethods.UBound6(VB6Methods.Split6(CStr(trgOpcoes.Tag), "|", -1, CompareMethod.Binary), 1)
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

    ''' <summary>
    ''' Loads the macro grid with two rows, Nome and Log.
    ''' </summary>
    Private Sub zzzMontaGridMacro()
        Try
            trgOpcoes.Clear()
            trgOpcoes.Tag = "Macro|Nome|Log"
            trgOpcoes.Rows = VB6ArrayMethods.UBound6(VB6Methods.Split6(CStr(trgOpcoes.Tag), "|", -1, CompareMethod.Binary), 1)
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Adds an action of the given type after the selected node, or in the position chosen by
    ''' OrderBy when nothing is selected, then rebuilds the tree with the new action selected.
    ''' </summary>
    Private Sub zzzNovaAcao(ByVal parTipo As enuMacroAcao, Optional ByVal parValor As String = "")
        Dim lcoAcoes As clsContainer

        Try
            ' The returned container is positioned on the new action, so the Ordem and Index that
            ' follow refer to it.
            lcoAcoes = glfMacro.NovaAcao(parTipo, parValor)
            If Not tvwAcoes.SelectedItem Is Nothing Then
                ' Sharing Ordem with the selected node puts the new action beside it; the rebuild
                ' then renumbers every action.
                lcoAcoes.Fields("Ordem").AsInteger = tvwAcoes.SelectedItem.Index
            End If
            lcoAcoes.OrderBy("Ordem")
            zzzAtualizaListaAcoes(CShort(lcoAcoes.Index))
            zzzMacroAlterada(True)
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Returns the help text of a field from row 2 of glfOpcoes, or the field name itself when no
    ''' help text exists, as for Slice.
    ''' </summary>
    Private Function zzzOpcoesAjuda(ByVal parOpcao As String) As String
        ' The container row is moved only when needed, because the description and help lookups
        ' share the same current row.
        If glfOpcoes.Index <> 2 Then glfOpcoes.Index = 2

        zzzOpcoesAjuda = glfOpcoes.Fields(parOpcao).AsString
        If zzzOpcoesAjuda = "" Then zzzOpcoesAjuda = parOpcao
    End Function

    ''' <summary>
    ''' Returns the grid label of a field from row 1 of glfOpcoes. Empty labels, such as Tipo and
    ''' Valor, fall back to the field name.
    ''' </summary>
    Private Function zzzOpcoesDescricao(ByVal parOpcao As String) As String

        If glfOpcoes.Index <> 1 Then glfOpcoes.Index = 1
        zzzOpcoesDescricao = glfOpcoes.Fields(parOpcao).AsString
        If zzzOpcoesDescricao = "" Then zzzOpcoesDescricao = parOpcao
    End Function

    ''' <summary>
    ''' Builds the two-row text table: the first Insert creates the label row and the second creates
    ''' the help row. The lookups depend on this order.
    ''' </summary>
    Private Sub zzzOpcoesInicializa()
        glfOpcoes = New clsContainer()
        glfOpcoes.Insert()
        glfOpcoes.Fields("Tipo").AsString = ""
        glfOpcoes.Fields("Log").AsString = "Caminho do Log"
        glfOpcoes.Fields("Slice").AsString = "Nome Fatia"
        glfOpcoes.Fields("NomeFormulario").AsString = "Formulário"
        glfOpcoes.Fields("NomeCampo").AsString = "Campo"
        glfOpcoes.Fields("FonteDados").AsString = "Fonte de Dados"
        glfOpcoes.Fields("TipoValor").AsString = "Tipo do Valor"
        glfOpcoes.Fields("Valor").AsString = ""
        glfOpcoes.Fields("Espera").AsString = "Tempo de Espera"
        glfOpcoes.Fields("Condicoes").AsString = "Condições"
        glfOpcoes.Fields("Excecao").AsString = "Levanta Exceção"
        glfOpcoes.Fields("TipoDado").AsString = "Tipo de Dado"

        glfOpcoes.Insert()
        glfOpcoes.Fields("Tipo").AsString = "Tipo da ação."
        glfOpcoes.Fields("Log").AsString = "Caminho do arquivo de Log que será gerado durante a execução das ações."
        glfOpcoes.Fields("Slice").AsString = ""
        glfOpcoes.Fields("NomeFormulario").AsString = "Nome do formulário onde a ação será executada. Deve ser o nome interno utilizado no código fonte do sistema."
        glfOpcoes.Fields("NomeCampo").AsString = "Nome do campo onde a apção será executada. Deve ser o nome interno utilizado no código fonte do sistema."
        glfOpcoes.Fields("FonteDados").AsString = "Nome da fonte dos dados. Normalmente é o mesmo nome da tabela onde os dados estão armazenados."
        glfOpcoes.Fields("TipoValor").AsString = "Especifica como o conteúdo do Valor será interpretado. Fixo - conteúdo direto; Campo - campo na fonte de dados/tabela; Expressão - expressão VBScript válida, ex. ""Date()"""
        glfOpcoes.Fields("Valor").AsString = "Valor utilizado na ação. Possui diferentes interpretações dependendo do Tipo da Ação e do Tipo do Valor."
        glfOpcoes.Fields("Espera").AsString = "Tempo de espera em milisegundos para executar a próxima ação."
        glfOpcoes.Fields("Condicoes").AsString = "Condição para que a ação seja executada. Ex.: {TB_PESSOA:TIPO_CADASTRO} = 3"
        glfOpcoes.Fields("Excecao").AsString = "Especifica se caso a ação não consiga ser executada, deve-se interromper o processamento. Por exemplo, uma mensagem inesperada ou não estar no formulário definido."
        glfOpcoes.Fields("TipoDado").AsString = "Tipo de dado da coluna na tabela do banco de dados."

    End Sub

    ''' <summary>
    ''' Enables the action buttons for parSelecao and loads that action's grid. Example: with 5
    ''' nodes and parSelecao 1, moving up is disabled and moving down is enabled; with parSelecao 5,
    ''' the reverse.
    ''' </summary>
    Private Sub zzzSelecionaAcao(Optional ByVal parSelecao As Short = 0)
        Dim lcoAcoes As clsContainer
        Dim Key As String = ""

        Try
            sbbButtonBar.ButtonEnabled("Remove Ação") = (parSelecao > 0)
            sbbButtonBar.ButtonEnabled("Duplicar Ação") = (parSelecao > 0)
            sbbButtonBar.ButtonEnabled("Move para Cima") = (parSelecao > 1 And tvwAcoes.Nodes.Count > 1)
            sbbButtonBar.ButtonEnabled("Move para Baixo") = (parSelecao > 0 And parSelecao < tvwAcoes.Nodes.Count)
            sbbButtonBar.ButtonEnabled("Gerar Tabela") = False
            If parSelecao > 0 Then
                lcoAcoes = glfMacro.Macros.Fields("Acoes").AsObject
                lcoAcoes.Index = parSelecao
                sbbButtonBar.ButtonEnabled("Gerar Tabela") = (lcoAcoes.Fields("Tipo").AsInteger = enuMacroAcao.MacroAcaoSequencia)
                ' An action with no data source, TipoValor 1 and a parent node inherits the
                ' FonteDados of its enclosing sequence.
                If lcoAcoes.Fields("FonteDados").AsString = "" And lcoAcoes.Fields("TipoValor").AsInteger = 1 And Not (tvwAcoes.Nodes(parSelecao)).Parent Is Nothing Then
                    ' The parent node's tree position equals the container index of the enclosing
                    ' Sequencia action.
                    lcoAcoes.Index = (tvwAcoes.Nodes(parSelecao)).Parent.Index
                    Key = lcoAcoes.Fields("FonteDados").AsString
                    lcoAcoes.Index = parSelecao
                    lcoAcoes.Fields("FonteDados").AsString = Key
                End If
                zzzMontaGridAcao()
            End If
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Makes a macro current by its container index, or clears the selection with 0. It enables the
    ''' macro buttons, disables all action buttons and reloads the action tree.
    ''' </summary>
    Private Sub zzzSelecionaMacro(ByVal parSelecao As Short)

        Try
            sbbButtonBar.ButtonEnabled("Exclui") = (parSelecao > 0)
            sbbButtonBar.ButtonEnabled("Adicionar Ação") = (parSelecao > 0)
            sbbButtonBar.ButtonEnabled("Gravação") = (parSelecao > 0)
            sbbButtonBar.ButtonEnabled("Executar") = (parSelecao > 0)
            sbbButtonBar.ButtonEnabled("Depurar") = (parSelecao > 0)
            sbbButtonBar.ButtonEnabled("Remove Ação") = False
            sbbButtonBar.ButtonEnabled("Duplicar Ação") = False
            sbbButtonBar.ButtonEnabled("Move para Baixo") = False
            sbbButtonBar.ButtonEnabled("Move para Cima") = False
            sbbButtonBar.ButtonEnabled("Gerar Tabela") = False
            ' Positioning Macros on the row must happen before the grid and action list read its
            ' fields.
            If parSelecao > 0 Then
                sbbButtonBar.ButtonEnabled("Grava") = True
                glfMacro.Macros.Index = parSelecao
                zzzMontaGridMacro()
            End If
            ' The action list is rebuilt with nothing selected, so the macro grid stays on screen.
            zzzAtualizaListaAcoes()
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

End Class
