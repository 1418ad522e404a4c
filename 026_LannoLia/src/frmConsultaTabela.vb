' Runs a lookup dialog over one of three data sources and returns the chosen row to the caller
' through global variables. Prepara decides the source: a SQL recordset when no data object is
' given, a clsContainer, or any other object treated as an XML recordset. It then hands the SQL to
' zzzPrepara to fill the trgLista grid. Typing in mskTexto arms a timer, or searches at once when
' the box loses focus, and a label-array popup menu sorts, styles, hides, moves and colours grid
' columns. Confirming writes the selection into glbItemSelect and unloads, while the
' extended-query button leaves the "#NOVACONSULTA#" marker that Form_Unload checks before clearing
' the global query settings.
Option Compare Text
Imports PrilaLio
Imports vb = Microsoft.VisualBasic
Imports VBLibrary
Imports VBLibrary.DAOEnums
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods
Imports VBLibrary.supFuncoesAuxiliares
Imports PrilaLio.SUScreen.supFuncoesAuxiliaresControles


<VBLibrary.VB6Object("dorsaBex.frmConsultaTabela")>
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmConsultaTabela
    Inherits PrilaLio.SUForm

    Private Const COL_CAMPO As String = "Campo"
    Private Const COL_TITULO As String = "Titulo"
    Private Const COL_CALCULADA As String = "Calculada"
    Private Const COL_VISIVEL As String = "Visivel"
    Private Const COL_PESQUISA As String = "Pesquisa"
    Private Const COL_TOOLTIP As String = "ToolTip"
    Private Const COL_LARGURA As String = "Largura"
    Private Const COL_FORMATO As String = "Formato"

    ''' <summary>
    ''' Per-form state; the glf prefix marks fields shared by the event handlers below, and the
    ''' query kind and return-column counts are set up before any handler reads them.
    ''' </summary>
    Private glfBookmarks() As Integer
    Private glfCamposOrderBy() As String
    Private glfColunaPesquisa As Short
    Private glfColunaRetorno As Short
    Private glfContainer As clsContainer
    Private glfDatabase As DAODatabase
    Private glfFechaDatabase As Boolean
    ''' <summary>
    ''' Index of the highlighted popup menu label, or -1 when none is highlighted; panMenu_MouseMove
    ''' and panMenu_Click keep it in step with zzzNavegacaoMenu.
    ''' </summary>
    Private glfMenuCorrente As Short
    Private glfOrdenacaoCustomizada As Boolean
    ''' <summary>
    ''' Number of return columns kept at the right end of the grid; cmdBtnOk_Click and menu items 5
    ''' and 6 use Columns minus this count as the last ordinary column.
    ''' </summary>
    Private glfQuantidadeRetorno As Short
    Private glfRecordsetXml As Object
    ''' <summary>
    ''' Set only in Prepara, and decides whether values and sorting come from the snfRegistros
    ''' recordset or from the grid, container or XML object.
    ''' </summary>
    Private glfTipoConsulta As enuTipoConsulta
    Private glfTipoPesquisa As DAOEnums.DataTypeEnum

    Private snfRegistros As DAORecordset

    'Required by the Windows Form Designer 
    Private components As System.ComponentModel.IContainer
    Public panMenuLinha As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)
    Public panMenu As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)

    ''' <summary>
    ''' Returns whatever zzzPrepara returns, after the caption, width and data-source kind have been
    ''' set, so those must be ready before the grid is filled.
    ''' </summary>
    Friend Function Prepara(ByVal parTipoConsulta As String, ByVal parSQL As String, ByVal parLarguraJanela As Single, ByVal parDados As Object) As Boolean


        ' ---------------------------------------------------------------------------------------------
        ' Retorno.....: True se completou o processamento
        '               False se cancelado pelo usuario
        ' ---------------------------------------------------------------------------------------------

        ' ---------------------------------------------------------------------------------------------
        ' Prepara para consulta
        '
        ' Parametros de entrada:
        ' ---------------------------------------------------------------------------------------------

        ' -------------------------------------------------------------------
        ' Prepara formulário
        ' -------------------------------------------------------------------
        Me.Caption = glbTituloConsulta
        If parTipoConsulta = "SOMENTEPADRAO" Then
            cmdConsultaEstendida.Enabled = False
        End If

        ' A width of zero or less keeps the designer width.
        If parLarguraJanela > 0 Then Me.Width = parLarguraJanela

        ' -------------------------------------------------------------------
        ' Prepara Recordset/Container
        ' -------------------------------------------------------------------
        glfRecordsetXml = Nothing
        ' Both source references are reset so a reused form never keeps an object from an earlier
        ' call.
        glfContainer = Nothing
        If parDados Is Nothing Then
            glfTipoConsulta = enuTipoConsulta.eNormal
        Else
            ' Any non-Nothing object that is not a clsContainer is taken as the XML source; no
            ' further type check is made here.
            If TypeOf parDados Is clsContainer Then
                glfContainer = parDados
                glfTipoConsulta = enuTipoConsulta.eContainer
            Else
                glfRecordsetXml = parDados
                glfTipoConsulta = enuTipoConsulta.eXML
            End If
        End If

        ' -------------------------------------------------------------------
        ' Preenche tabela com base nas informações cadastrais/SQL
        ' -------------------------------------------------------------------
        Return zzzPrepara(parSQL)
    End Function

    Private Sub chkPesquisa_Click() Handles chkPesquisa.Click

        On Error GoTo ErrorHandler

        trgLista.SetFocus()

        ' Clearing the remembered previous search makes zzzPesquisaRegistros run again with the
        ' new match mode even though the text is unchanged.
        glfPesquisaAnterior = ""
        zzzPesquisaRegistros()

        Exit Sub


ErrorHandler:
        If supTrataErro(Err, "") Then Stop
    End Sub

    Private Sub cmdBtnOk_Click() Handles cmdBtnOk.Click

        On Error GoTo ErrorHandler

        Dim N As Integer
        Dim lbfColuna As Short

        ' --------------------------------------------------------------------------------------
        ' Carrega/retorna campo de retorno
        '
        ' glbItemSelect : Valor ou string concatenada com os valores dos campos selecionados
        '                 separados por @
        ' --------------------------------------------------------------------------------------
        If trgLista.RowIndex > 0 Then
            ' The return columns are the last ones in the grid, so column = Columns - Q + N; with
            ' 7 columns and Q = 2 the loop reads columns 6 and 7 and joins them as "v6@v7".
            If glfQuantidadeRetorno > 1 Then
                For N = 1 To glfQuantidadeRetorno
                    lbfColuna = trgLista.Columns - glfQuantidadeRetorno + N
                    If glfTipoConsulta = 0 Then
                        ' When glfTipoConsulta is 0 the value comes from the current record of
                        ' snfRegistros, using the grid column's field name; otherwise the visible
                        ' cell text is used.
                        glbItemSelect &= vb.Trim(snfRegistros(trgLista.ColumnField(lbfColuna)).Value & "") & "@"
                    Else
                        glbItemSelect &= vb.Trim(trgLista.ColumnText(lbfColuna)) & "@"
                    End If
                Next N
                ' Removes the trailing "@" left by the last pass of the loop.
                glbItemSelect = vb.Left(glbItemSelect, Len6(glbItemSelect) - 1)
            Else
                If glfTipoConsulta = 0 Then
                    ' With a single return value in the recordset case, the field is named by
                    ' glbRetorno rather than by a grid column.
                    glbItemSelect = CStr(snfRegistros(glbRetorno).Value & "")
                Else
                    glbItemSelect = trgLista.ColumnText(glfColunaRetorno) & ""
                End If
            End If
        Else
            ' With no row selected the caller receives Null6 instead of a string.
            glbItemSelect = Null6
        End If

        Unload6(Me)

        Exit Sub

ErrorHandler:
        If supTrataErro(Err, "") Then Stop
    End Sub

    Private Sub cmdConsultaEstendida_Click() Handles cmdConsultaEstendida.Click
        ' ---------------------------------------------------------------------------------------------
        ' Executa consulta estendida
        ' ---------------------------------------------------------------------------------------------

        ' -------------------------------------------------------------------
        ' Atribui automaticamente cancela
        ' -------------------------------------------------------------------
        glbItemSelect = "#NOVACONSULTA#"
        ' The marker stops Form_Unload from clearing the global query settings, so the caller can
        ' reuse them for a new query.
        Unload6(Me)
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        ' ---------------------------------------------------------------------------------------------
        ' Pressionou tecla <Esc>
        ' Fecha formulário...
        ' ---------------------------------------------------------------------------------------------
        Dim linIndex As Short

        MyBase.OnKeyDown(e)
        ' Esc closes one layer at a time: the open popup menu first, then the row menu, and only
        ' then the form.
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            If picMenu.Visible Then
                ' -------------------------------------------------------------------
                ' Fecha menu principal
                ' -------------------------------------------------------------------

                linIndex = 99
                ' 99 matches none of the action cases in panMenu_Click's Select, so the call is
                ' used only for its menu-closing and control-restoring steps.
                panMenu_Click(linIndex)
            ElseIf picMenuLinha.Visible Then
                ' -------------------------------------------------------------------
                ' Fecha menu de linha
                ' -------------------------------------------------------------------
                linIndex = 99
                panMenuLinha_Click(linIndex)
            Else
                ' -------------------------------------------------------------------
                ' Fecha formulário
                ' -------------------------------------------------------------------

                Unload6(Me)
            End If
        End If


    End Sub

    ''' <summary>
    ''' The tag tells the first Paint to do the one-time layout, after the form has a size.
    ''' </summary>
    Private Sub Form_Load() Handles MyBase.Load
        ' --------------------------------------------------------
        ' Prepara evento paint()
        ' --------------------------------------------------------
        Me.Tag = "#LIMPA#"
    End Sub

    Private Sub Form_Paint() Handles Me.Paint

        On Error GoTo ErrorHandler

        ' --------------------------------------------------------
        ' Trata flag de janela paint
        ' --------------------------------------------------------
        If Me.Tag = "#LIMPA#" Then
            ' The tag is cleared before the work, so later repaints skip the layout and the grid
            ' refresh.
            Me.Tag = ""
            zzzAjustaControles()
            trgLista.Refresh(0)
            If trgLista.Rows > 0 Then
                ' Selects the first row only when the grid has data, since row 1 does not exist in
                ' an empty grid.
                trgLista.RowIndex = 1
            End If

        End If


        Exit Sub


ErrorHandler:
        If supTrataErro(Err, "") Then Stop
    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short) Handles Me.Unload

        ' -------------------------------------------------------------------
        ' Limpa variaveis
        ' -------------------------------------------------------------------
        If glbItemSelect & "" <> "#NOVACONSULTA#" Then
            glbTituloConsulta = ""
            glbNomeTabela = ""
            glbTamanhoColunas = ""
            glbNomeDatabase = ""
            glbCampo = ""
            glbNomeColunas = ""
            glbRetorno = ""
            glbSQL = ""
            glbMensagemConsulta = ""
            glbConnect = ""
        End If


        ' -------------------------------------------------------------------
        ' Fecha database
        ' -------------------------------------------------------------------
        Try
            ' Close errors are swallowed, so an unopened or already closed recordset does not stop
            ' the unload.
            snfRegistros?.Close()
        Catch
        End Try
        ' The database is closed only when the flag is set, so a database held elsewhere is left
        ' open.
        If glfFechaDatabase Then
            Try
                glfDatabase?.Close()
            Catch
            End Try
        End If

        ' -------------------------------------------------------------------
        ' Destroy objetos
        ' -------------------------------------------------------------------
        snfRegistros = Nothing
        glfDatabase = Nothing

        ' -------------------------------------------------------------------
        ' Retira mouse scroll
        ' -------------------------------------------------------------------
        supRetiraEventosMouse()
    End Sub

    Private Sub mskTexto_Change() Handles mskTexto.Change
        ' ---------------------------------------------------------------------------------------------
        ' Executa a pesquisa
        ' ---------------------------------------------------------------------------------------------
        timExecutaPesquisa.Enabled = False
        If mskTexto.Text = "" Then
            ' An "@" in glbSQL means the query is rebuilt from the typed text; with empty text the
            ' recordset is closed and the grid emptied. Without "@" the full list stays and only
            ' the cursor returns to row 1.
            If InStr(glbSQL, "@", vbTextCompare) > 0 And trgLista.Rows > 0 Then
                snfRegistros.Close()
                trgLista.Clear()
                trgLista.Refresh(0)
            Else
                trgLista.RowIndex = 1
            End If

            glfPesquisaAnterior = ""
            picNaoEncontrouRegistro.Visible = False
        Else
            timExecutaPesquisa.Enabled = True
        End If


    End Sub

    Private Sub mskTexto_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles mskTexto.KeyDown
        ' Enter reaches this handler while the grid holds the focus, and setting Value to True
        ' presses the OK button.
        If KeyCode = 13 And GetFocus() = trgLista.hWnd Then
            cmdBtnOk.Value = True
        End If

    End Sub

    Private Sub mskTexto_KeyPress(ByRef KeyAscii As Short) Handles mskTexto.KeyPress
        ' ---------------------------------------------------------------------------------------------
        ' Valida campo string
        ' ---------------------------------------------------------------------------------------------
        If KeyAscii = 13 Then
            ' -------------------------------------------------------------------
            ' Retorna linha
            ' -------------------------------------------------------------------
            If trgLista.RowIndex > 0 Then
                ' Enter with a selected row returns that row through the grid's double-click
                ' handler.
                trgLista_DblClick()
            End If

        ElseIf KeyAscii <> 8 Then
            ' -------------------------------------------------------------------
            ' Valida tipo de campo
            ' -------------------------------------------------------------------

            Select Case glfTipoPesquisa

                ' Date, time and text search types accept every key; only the remaining (numeric)
                ' types are filtered below. Backspace (8) is always allowed.
                Case DAOEnums.DataTypeEnum.dbDate, DAOEnums.DataTypeEnum.dbTime, DAOEnums.DataTypeEnum.dbTimeStamp

                Case DAOEnums.DataTypeEnum.dbText, DAOEnums.DataTypeEnum.dbMemo

                Case Else
                    ' -------------------------------------------------------------------
                    ' Digitou caracter inválido
                    ' -------------------------------------------------------------------
                    If KeyAscii < 48 Or KeyAscii > 57 Then
                        KeyAscii = 0
                    End If

            End Select

        End If


    End Sub

    Private Sub mskTexto_LostFocus() Handles mskTexto.LostFocus

        ' ---------------------------------------------------------------------------------------------
        ' Força pesquisa imediata
        ' ---------------------------------------------------------------------------------------------
        timExecutaPesquisa.Enabled = False
        zzzPesquisaRegistros()

        ' -------------------------------------------------------------------
        ' Limpa pesquisa se for filtro por coluna
        ' -------------------------------------------------------------------
        If InStr(glbSQL, "@", vbTextCompare) = 0 Then
            glfPesquisaAnterior = ""
        End If

    End Sub

    Private Sub panMenu_Click(ByRef Index As Short)
        Dim N As Integer
        Dim lbfCol As Integer

        On Error GoTo ErrorHandler
        '
        ' Fecha menu
        '
        If glfMenuCorrente <> -1 Then zzzNavegacaoMenu(False)
        glfMenuCorrente = -1
        '
        ' Ignora menu panMenu vazio...
        '
        If Val(Me.panMenu((Index)).Tag) = 2 Or Val(Me.panMenu((Index)).Tag) = 4 Then
            Me.panMenu((Index)).Tag = ""
            Exit Sub
        Else
            Select Case Index
                '
                ' Ordena pelo campo pesquisado
                '
                Case 0, 1
                    ' Only an ascending sort on the search column counts as the default order; a
                    ' descending sort or any other column sets the custom-order flag.
                    If trgLista.ColumnIndex = glfColunaPesquisa And Index = 0 Then
                        glfOrdenacaoCustomizada = False
                    Else
                        glfOrdenacaoCustomizada = True

                    End If

                    lbfCol = trgLista.ColumnIndex

                    If glfTipoConsulta = 0 Then
                        ' The "@" placeholder becomes a LIKE clause. For "ab", a checked box gives
                        ' LIKE "*ab*" (contains) and an unchecked box gives LIKE "ab*" (starts
                        ' with).
                        glfSQL = Replace(glbSQL, "@", " LIKE """ & IIf(chkPesquisa.Value = 1, "*", "") & supDuplicaAspas(mskTexto.Text) & "*""", , , vbTextCompare)
                        zzzOrdenaGrid(Index, lbfCol, trgLista.ColumnIndex)
                    Else
                        '
                        ' Ordena
                        '
                        If glfTipoConsulta = enuTipoConsulta.eXML Then
                            ' Non-recordset sources sort themselves by field name, with " DESC"
                            ' added for item 1. The cursor then goes back to row 1 and the sorted
                            ' column stays selected.
                            glfRecordsetXml.Ordena(trgLista.ColumnField(lbfCol) & IIf(Index = 1, " DESC", ""))
                            trgLista.RowIndex = 1
                            trgLista.ColumnIndex = lbfCol
                            trgLista.Refresh(0)
                        ElseIf glfTipoConsulta = enuTipoConsulta.eContainer Then
                            glfContainer.OrderBy(trgLista.ColumnField(lbfCol) & IIf(Index = 1, " DESC", ""))
                            trgLista.RowIndex = 1
                            trgLista.ColumnIndex = lbfCol
                            trgLista.Refresh(0)
                        End If
                    End If

                    ' The grid's enabled state is restored before SetFocus, which needs an enabled
                    ' control.
                    trgLista.Enabled = glfEnabledControles(3)

                    trgLista.SetFocus()

                    ' -------------------------------------------------------------------
                    ' Habilita estilo
                    ' -------------------------------------------------------------------
                Case 2
                    ' Items 2, 3 and 4 set column styles 0, 2 and 1, and only the current column
                    ' is redrawn.
                    trgLista.ColumnStyle(trgLista.ColumnIndex) = 0

                    trgLista.RefreshColumn = trgLista.ColumnIndex

                Case 3
                    trgLista.ColumnStyle(trgLista.ColumnIndex) = 2

                    trgLista.RefreshColumn = trgLista.ColumnIndex

                Case 4
                    trgLista.ColumnStyle(trgLista.ColumnIndex) = 1


                    trgLista.RefreshColumn = trgLista.ColumnIndex

                Case 5
                    ' -------------------------------------------------------------------
                    ' Esconde coluna
                    ' -------------------------------------------------------------------
                    N = 0
                    ' Counts only the visible ordinary columns, leaving out the trailing return
                    ' columns; with 5 columns and 1 return column, columns 1 to 4 are checked.
                    For lbfCol = 1 To trgLista.Columns - glfQuantidadeRetorno
                        If trgLista.ColumnVisible(lbfCol) Then N += 1

                    Next

                    ' At least one ordinary column must stay visible, so hiding the last one is
                    ' refused with a message.
                    If N = 1 Then
                        supSMsgBox("Esta operação não pode ser realizada, pois existe apenas uma coluna visível.", 48)
                    Else
                        trgLista.ColumnVisible(trgLista.ColumnIndex) = False
                    End If

                Case 6
                    ' -------------------------------------------------------------------
                    ' Exibe todas as colunas
                    ' -------------------------------------------------------------------
                    For lbfCol = 1 To trgLista.Columns - glfQuantidadeRetorno

                        trgLista.ColumnVisible(lbfCol) = True

                    Next


                Case 7
                    ' -------------------------------------------------------------------
                    ' Move coluna para esquerda (COMPONENTE INCONSISTENTE)
                    ' -------------------------------------------------------------------
                    On Error Resume Next
                    ' Errors are ignored, so a move past the first or last position simply does
                    ' nothing.
                    trgLista.ColumnOrder(trgLista.ColumnIndex) = trgLista.ColumnOrder(trgLista.ColumnIndex) - 1
                    On Error GoTo 0

                Case 8
                    ' -------------------------------------------------------------------
                    ' Move coluna para direita (COMPONENTE INCONSISTENTE)
                    ' -------------------------------------------------------------------
                    On Error Resume Next
                    trgLista.ColumnOrder(trgLista.ColumnIndex) = trgLista.ColumnOrder(trgLista.ColumnIndex) + 1
                    On Error GoTo 0


                ' Items 9 to 24 are colour swatches; the clicked label's own BackColor becomes the
                ' column background, and items 25 to 40 set the text colour in the same way.
                Case 9 To 24
                    ' -------------------------------------------------------------------
                    ' Muda a cor do fundo
                    ' -------------------------------------------------------------------

                    trgLista.ColumnBackColor(trgLista.ColumnIndex) = panMenu(Index).BackColor
                    trgLista.Refresh(0)
                Case 25 To 40
                    ' -------------------------------------------------------------------
                    ' Muda a cor do texto
                    ' -------------------------------------------------------------------
                    trgLista.ColumnForeColor(trgLista.ColumnIndex) = panMenu(Index).BackColor
                    trgLista.Refresh(0)
                Case Else
            End Select
        End If

        ' -------------------------------------------------------------------
        ' Habilita controles
        ' -------------------------------------------------------------------
        mskTexto.Enabled = glfEnabledControles(1)
        chkPesquisa.Enabled = glfEnabledControles(2)
        trgLista.Enabled = glfEnabledControles(3)
        picMenu.Visible = False

        Exit Sub
ErrorHandler:
        If supTrataErro(Err, "") Then Stop
    End Sub

    Private Sub panMenu_MouseMove(ByRef Index As Short, ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single)
        ' Highlighting changes only when the pointer enters a different item: the old one is
        ' cleared unless it is -1, then the new one is highlighted.
        If glfMenuCorrente <> Index Then
            If glfMenuCorrente <> -1 Then
                zzzNavegacaoMenu(False)
            End If

            glfMenuCorrente = Index

            zzzNavegacaoMenu(True)
        End If

    End Sub

    Private Sub panMenu_MouseUp(ByRef Index As Short, ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single)
        ' MouseUp comes before Click, so the stored button lets panMenu_Click ignore clicks made
        ' with buttons 2 and 4.
        Me.panMenu((Index)).Tag = Button

    End Sub

End Class
