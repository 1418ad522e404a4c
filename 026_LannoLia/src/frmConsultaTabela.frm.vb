' Drives a lookup form whose grid trgLista shows query results from one of three sources chosen by
' glfTipoConsulta: a DAO recordset bound to the grid, an XML recordset, or a container, the last
' two supplied cell by cell in trgLista_Fetch. A right click opens one of two menus. On a header
' it opens the column menu picMenu, and on a cell it opens the row menu picMenuLinha, whose items
' manage row bookmarks kept in glfBookmarks (slot 0 is scratch, real entries start at 1).
' zzzPesquisaBanco re-queries the database with a LIKE filter, while zzzPesquisaGrid moves the
' selection inside the loaded rows, re-sorting through zzzOrdenacaoCustomizada and zzzOrdenaGrid
' before a binary search. glfMenuCorrente holds the highlighted menu item, or -1 for none. Option
' Compare Text makes every = and <> between strings here case-insensitive.
Option Compare Text

Imports PrilaLio
Imports VBLibrary

Partial Public Class frmConsultaTabela
    Inherits PrilaLio.SUForm

#Region "Declaração de Variáveis"

    '!-- Recordset para exibir os dados.
    '!-- Vetor com a seleção.
    '!-- Último campo pesquisado
    '!-- Coluna de pesquisa
    '!-- Vetor com os enabled dos botões. Utilizado ao segurar o mouse sobre o grid.
    '!-- Menu corrente.
    '!-- Pesquisa anterior.
    '!-- Quantidade de colunas passadas para o Grid via parâmetro de retorno.
    '!-- Recordset XML.
    '!-- Define o tipo de ordenação de coluna.
    '!-- SQL do último select.
    '!-- Tipo de pesquisa

#End Region

#Region "Ambiência de Formulário"

    ''' <summary>
    ''' Handles the row menu items. 0 adds the selected row as a bookmark unless it is already
    ''' stored. 1 jumps to the nearest bookmark below the current row and 2 to the nearest above. 3
    ''' clears all bookmarks, and 99 only closes the menu. Example: bookmarks {_, 5, 12, 3} with
    ''' current row 6 gives 12 for item 1. From row 13 nothing is greater, so it wraps to
    ''' glfBookmarks(1)=5, the first one added, not the smallest.
    ''' </summary>
    Private Sub panMenuLinha_Click(ByRef Index As Short)

        Try

            ' The highlight is removed while glfMenuCorrente still names the hovered item, because
            ' zzzNavegacaoMenuLinha indexes the panel array with it.
            If glfMenuCorrente <> -1 Then zzzNavegacaoMenuLinha(False)
            glfMenuCorrente = -1

            Select Case Index
                Case 0
                    Dim Linha As Integer
                    Dim intLinha As Integer
                    intLinha = trgLista.RowIndex
                    For Linha = 1 To VB6ArrayMethods.UBound6(glfBookmarks, 1)
                        ' A row that is already bookmarked skips both the append and the grid
                        ' refresh, and goes straight to re-enabling the controls.
                        If glfBookmarks(Linha) = intLinha Then GoTo Reabilita
                    Next

                    ' Grows the array by one and keeps existing entries, so the new bookmark lands
                    ' in the last slot and order of insertion is preserved.
                    ReDim Preserve glfBookmarks(VB6ArrayMethods.UBound6(glfBookmarks, 1) + 1)
                    glfBookmarks(VB6ArrayMethods.UBound6(glfBookmarks, 1)) = intLinha

                Case 1
                    ' Slot 0 holds the best candidate found so far, and 0 means none. Row numbers
                    ' start at 1, so 0 never collides with a real bookmark.
                    glfBookmarks(0) = 0
                    For Linha As Integer = 1 To VB6ArrayMethods.UBound6(glfBookmarks, 1)
                        If glfBookmarks(Linha) > trgLista.RowIndex Then
                            If glfBookmarks(0) = 0 Then
                                glfBookmarks(0) = glfBookmarks(Linha)
                            ElseIf glfBookmarks(0) > glfBookmarks(Linha) Then
                                glfBookmarks(0) = glfBookmarks(Linha)
                            End If
                        End If
                    Next

                    ' The menu enables items 1 and 2 only when at least one bookmark exists, so
                    ' glfBookmarks(1) and the upper bound are valid fallbacks here.
                    If glfBookmarks(0) > 0 Then
                        trgLista.RowIndex = glfBookmarks(0)
                    Else
                        trgLista.RowIndex = glfBookmarks(1)
                    End If

                Case 2
                    glfBookmarks(0) = 0
                    For Linha As Integer = 1 To VB6ArrayMethods.UBound6(glfBookmarks, 1)
                        If glfBookmarks(Linha) < trgLista.RowIndex Then
                            If glfBookmarks(0) = 0 Then
                                glfBookmarks(0) = glfBookmarks(Linha)
                            ElseIf glfBookmarks(0) < glfBookmarks(Linha) Then
                                glfBookmarks(0) = glfBookmarks(Linha)
                            End If
                        End If
                    Next

                    If glfBookmarks(0) > 0 Then
                        trgLista.RowIndex = glfBookmarks(0)
                    Else
                        trgLista.RowIndex = glfBookmarks(VB6ArrayMethods.UBound6(glfBookmarks, 1))
                    End If

                Case 3
                    ' Leaves only the scratch slot, so UBound6 becomes 0 and the next right click
                    ' disables the navigation and clear items.
                    ReDim glfBookmarks(0)

                Case 99

            End Select

            ' The refresh makes trgLista_FetchAttributes repaint the rows with the current
            ' bookmark set.
            trgLista.Refresh(0)

Reabilita:
            ' Restores the enabled states kept in glfEnabledControles. This step also runs after
            ' the GoTo for an existing bookmark, so the controls locked while the menu was open
            ' always come back.
            mskTexto.Enabled = glfEnabledControles(1)

            chkPesquisa.Enabled = glfEnabledControles(2)
            trgLista.Enabled = glfEnabledControles(3)

            picMenuLinha.Visible = False

        Catch ex As System.Exception

            ' When supTrataErro returns True, Stop breaks into the debugger; otherwise the error
            ' is absorbed and the menu may stay open.
            If supTrataErro(Err(), "") Then
                Stop
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Recolors only when the pointer enters a different item: it clears the old one and then
    ''' highlights the new one, so at most one item is lit.
    ''' </summary>
    Private Sub panMenuLinha_MouseMove(ByRef Index As Short, ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single)

        If glfMenuCorrente <> Index Then
            If glfMenuCorrente <> -1 Then zzzNavegacaoMenuLinha(False)
            glfMenuCorrente = Index
            zzzNavegacaoMenuLinha(True)
        End If

    End Sub

    ''' <summary>
    ''' Moving over the column menu's background rather than an item clears the highlight and resets
    ''' glfMenuCorrente.
    ''' </summary>
    Private Sub picMenu_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single) Handles picMenu.MouseMove

        If glfMenuCorrente <> -1 Then zzzNavegacaoMenu(False)
        glfMenuCorrente = -1

    End Sub

    Private Sub picMenuLinha_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single) Handles picMenuLinha.MouseMove

        If glfMenuCorrente <> -1 Then zzzNavegacaoMenuLinha(False)
        glfMenuCorrente = -1

    End Sub

    ''' <summary>
    ''' The timer defers the search, and switching it off afterwards makes each enable run exactly
    ''' one search.
    ''' </summary>
    Private Sub timExecutaPesquisa_Timer() Handles timExecutaPesquisa.Timer

        zzzPesquisaRegistros()
        timExecutaPesquisa.Enabled = False

    End Sub

    ''' <summary>
    ''' Only the right button (Botao = 2) opens a menu. Normal mode beeps and stops when the
    ''' recordset is empty, and container mode never opens menus. Row 0 with a column above 0 is the
    ''' header and opens the column menu; any other cell selects itself and opens the row menu.
    ''' </summary>
    Private Sub trgLista_ClickOnPoint(ByVal Row As Integer, ByVal Col As Short, ByVal Botao As Short, ByRef Cancel As Boolean) Handles trgLista.ClickOnPoint

        Dim blnLiberaMenu As Boolean

        Try
            If glfTipoConsulta = enuTipoConsulta.eNormal Then
                '!-- Vazio.
                If snfRegistros.RecordCount = 0 Then
                    Beep()
                    Exit Sub
                End If
            ElseIf glfTipoConsulta = enuTipoConsulta.eContainer Then
                Exit Sub
            End If

            If Botao = 2 Then

                If trgLista.Rows = 0 Then Exit Sub

                ' Guarantees a selected row exists before any menu works on it.
                If trgLista.RowIndex = 0 Then trgLista.RowIndex = 1

                If Row = 0 And Col > 0 Then          '!-- Menu do Grid.

                    trgLista.ColumnIndex = Col

                    picMenu.Top = trgLista.Top + 240

                    ' If the menu would stick out past the grid's right edge, it is right-aligned
                    ' with the grid; otherwise it starts at the clicked column.
                    If trgLista.CellRectLeft + picMenu.Width > trgLista.Width Then
                        picMenu.Left = trgLista.Left + trgLista.Width - picMenu.Width
                    Else
                        picMenu.Left = trgLista.Left + trgLista.CellRectLeft
                    End If

                    ' Called before the menu becomes visible. panMenuLinha_Click later restores
                    ' the controls from glfEnabledControles.
                    zzzProtegeCamposTela()

                    picMenu.Visible = True

                    ' Items 0 and 1 are off for bookmark columns and, in normal mode, for memo
                    ' fields. They are always on for XML data.
                    If trgLista.ColumnType(Col) = SUGridColumnType.Bookmark Then
                        blnLiberaMenu = False
                    ElseIf glfTipoConsulta = enuTipoConsulta.eNormal Then
                        blnLiberaMenu = snfRegistros.Fields(trgLista.ColumnField(Col)).Type <> DAOEnums.DataTypeEnum.dbMemo
                    Else
                        blnLiberaMenu = True
                    End If

                    panMenu(0).Enabled = blnLiberaMenu
                    panMenu(1).Enabled = blnLiberaMenu
                    ' Item 7 is disabled on the first column in order. Item 8 is disabled on the
                    ' last searchable column, because the trailing glfQuantidadeRetorno columns
                    ' are excluded. Example: 10 columns with 2 return columns disables item 8 when
                    ' ColumnOrder is 8.
                    panMenu(7).Enabled = Not (trgLista.ColumnOrder(Col) = 1)
                    panMenu(8).Enabled = Not (trgLista.Columns - glfQuantidadeRetorno = trgLista.ColumnOrder(Col))

                    supVoltaCampo(picMenu)

                Else

                    trgLista.RowIndex = Row
                    trgLista.ColumnIndex = Col

                    ' The row menu opens above the cell when it would overflow the grid's bottom,
                    ' and otherwise 255 units below the cell's top.
                    If trgLista.CellRectTop + picMenuLinha.Height > trgLista.Height Then
                        picMenuLinha.Top = trgLista.Top + trgLista.CellRectTop - picMenuLinha.Height
                    Else
                        picMenuLinha.Top = trgLista.Top + trgLista.CellRectTop + 255
                    End If

                    If trgLista.CellRectLeft + picMenuLinha.Width > trgLista.Width Then
                        picMenuLinha.Left = trgLista.Left + trgLista.Width - picMenuLinha.Width
                    Else
                        picMenuLinha.Left = trgLista.Left + trgLista.CellRectLeft
                    End If

                    zzzProtegeCamposTela()

                    ' The next, previous and clear bookmark items are enabled only when at least
                    ' one bookmark is stored.
                    panMenuLinha(1).Enabled = VB6ArrayMethods.UBound6(glfBookmarks, 1) > 0
                    panMenuLinha(2).Enabled = VB6ArrayMethods.UBound6(glfBookmarks, 1) > 0
                    panMenuLinha(3).Enabled = VB6ArrayMethods.UBound6(glfBookmarks, 1) > 0

                    ' Brings the row menu in front of sibling controls so the grid does not cover
                    ' it.
                    picMenuLinha.ZOrder(0)
                    picMenuLinha.Visible = True

                    supVoltaCampo(picMenuLinha)

                End If
            End If

        Catch ex As System.Exception

            If supTrataErro(Err(), "") Then
                Stop
            End If

        End Try

    End Sub

    Private Sub trgLista_DblClick() Handles trgLista.DblClick

        ' Errors are ignored, so a failure in the checks below does not surface from the double
        ' click.
        On Error Resume Next

        ' Lets pending events finish before the row count is read.
        VB6Methods.DoEvents6()

        If glfTipoConsulta = enuTipoConsulta.eNormal Then
            If trgLista.Rows = 0 Or snfRegistros.RecordCount = 0 Then
                Exit Sub
            End If
        Else
            If trgLista.Rows = 0 Then
                Exit Sub
            End If
        End If

        ' Setting Value to True fires the OK button's click, the same path used by Enter in
        ' trgLista_KeyPress.
        cmdBtnOk.Value = True

    End Sub

    Private Sub trgLista_Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String) Handles trgLista.Fetch

        ' Normal mode is bound to snfRegistros, so the grid reads cells itself. The other modes
        ' move the source to Row and read the column's field, and columns with no field name stay
        ' empty.
        If glfTipoConsulta <> enuTipoConsulta.eNormal Then
            If trgLista.ColumnField(Col) <> vbNullString Then
                If glfTipoConsulta = enuTipoConsulta.eXML Then
                    glfRecordsetXml.Posiciona(Row)
                    Value = CStr(glfRecordsetXml(trgLista.ColumnField(Col)))
                ElseIf glfTipoConsulta = enuTipoConsulta.eContainer Then
                    glfContainer.Index = Row
                    Value = glfContainer.Fields(trgLista.ColumnField(Col)).AsString
                End If
            End If
        End If

    End Sub

    Private Sub trgLista_FetchAttributes(ByVal Status As PrilaLio.SUGridCellStatusFlags, ByVal Split As Short, ByVal Row As Integer, ByVal Col As Short, ByRef FgColor As Integer, ByRef BgColor As Integer, ByRef FontStyle As PrilaLio.SUGridFontStyle) Handles trgLista.FetchAttributes

        Dim Linha As Integer

        ' Checks every bookmark for every painted cell, so paint cost grows with the number of
        ' bookmarks.
        For Linha = 1 To VB6ArrayMethods.UBound6(glfBookmarks, 1)
            If glfBookmarks(Linha) = Row Then
                BgColor = &H80000010
            End If
        Next

    End Sub

    Private Sub trgLista_FetchToolTip(ByVal Row As Integer, ByVal Col As Short, ByVal ColumnText As String, ByRef Value As String) Handles trgLista.FetchToolTip

        ' The tooltip repeats the full cell text, which shows values cut off by narrow columns.
        Value = ColumnText

    End Sub

    Private Sub trgLista_KeyPress(ByRef KeyAscii As Short) Handles trgLista.KeyPress

        If KeyAscii = Keys.Enter Then
            cmdBtnOk.Value = True
        End If

    End Sub

    ''' <summary>
    ''' Does nothing while the form is 6390 wide or less. Otherwise the grid fills the width minus a
    ''' 120 margin, picExtra is pinned 60 from the right, and the text box takes the space left of
    ''' it. Example: ScaleWidth 8000 gives grid width 7880. The form is then moved flush against the
    ''' screen's right edge.
    ''' </summary>
    Private Sub zzzAjustaControles()

        If Me.Width <= 6390 Then Exit Sub

        On Error Resume Next

        trgLista.Width = Me.ScaleWidth - 120

        lblNaoEncontrouRegistro.Width = picNaoEncontrouRegistro.Width

        picExtra.Left = Me.ScaleWidth - picExtra.Width - 60
        mskTexto.Width = picExtra.Left - mskTexto.Left - 90

        Me.Left = VisualBasic6_Support.Screen6.Width - Me.Width

    End Sub

    ''' <summary>
    ''' Keeps a page of about nine rows full. With 9 or fewer rows the top is row 1. Near the end
    ''' the top is Rows - 8, so the last rows fill the view. Otherwise the selected row goes to the
    ''' top. Example: Rows=20, RowIndex=15 (&gt;11) gives TopRow 12, and RowIndex 5 gives TopRow 5.
    ''' </summary>
    Private Sub zzzAjustaTopRow()

        If trgLista.Rows <= 9 Then
            trgLista.TopRow = 1
        ElseIf trgLista.RowIndex > trgLista.Rows - 9 Then
            trgLista.TopRow = trgLista.Rows - 8
        Else
            trgLista.TopRow = If(trgLista.RowIndex = 0, 1, trgLista.RowIndex)
        End If

    End Sub

    ''' <summary>
    ''' Returns False to abort a search loop. After 11 seconds from parTempoInicioPesquisa it asks
    ''' whether to continue, but only while parExibeMensagem is True. Both parameters are ByRef, so
    ''' the caller's loop sees a restarted clock, or the flag turned off, which stops any further
    ''' questions for that search.
    ''' </summary>
    Private Function zzzContinuaPesquisa(ByRef parExibeMensagem As Boolean, ByRef parTempoInicioPesquisa As Date) As Boolean

        Try

            '!-- Pergunta se quer continuar a pesquisa depois de 11 segundos
            If VB6VariantMethods.DateDiff6("s", parTempoInicioPesquisa, Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) >= 11 And parExibeMensagem Then

                If supFMsgBox("A pesquisa está demorando, deseja continuar?", vbYesNo + vbQuestion, 0) <> vbYes Then
                    ' Clears the remembered previous search when the user gives up.
                    glfPesquisaAnterior = ""
                    zzzContinuaPesquisa = False
                    Exit Function
                Else

                    If supFMsgBox("Deseja continuar exibindo esta mensagem?", vbYesNo + vbQuestion, 0) = vbNo Then
                        parExibeMensagem = False
                    Else
                        parTempoInicioPesquisa = Now
                    End If

                End If

            End If

            zzzContinuaPesquisa = True

        Catch ex As System.Exception

            If supTrataErro(Err(), "") Then
                Stop
            End If

            zzzContinuaPesquisa = False

        End Try

    End Function

    Private Sub zzzNavegacaoMenu(ByVal parinGotFocus As Boolean)

        ' Only indexes below 9, or 99, are recolored. The highlight takes the grid header's colors
        ' and reverts to the system control colors.
        If glfMenuCorrente < 9 Or glfMenuCorrente = 99 Then
            If parinGotFocus Then
                panMenu(glfMenuCorrente).BackColor = trgLista.HeaderBackColor
                panMenu(glfMenuCorrente).ForeColor = trgLista.HeaderForeColor
            Else
                panMenu(glfMenuCorrente).BackColor = SystemColors.Control
                panMenu(glfMenuCorrente).ForeColor = SystemColors.ControlText
            End If
        End If

    End Sub

    ''' <summary>
    ''' There is no range check here, so callers set glfMenuCorrente to a real panel index first.
    ''' </summary>
    Private Sub zzzNavegacaoMenuLinha(ByVal parinGotFocus As Boolean)

        If parinGotFocus Then
            panMenuLinha(glfMenuCorrente).BackColor = trgLista.HeaderBackColor
            panMenuLinha(glfMenuCorrente).ForeColor = trgLista.HeaderForeColor
        Else
            panMenuLinha(glfMenuCorrente).BackColor = SystemColors.Control
            panMenuLinha(glfMenuCorrente).ForeColor = SystemColors.ControlText
        End If

    End Sub

    ''' <summary>
    ''' Returns True when the grid must be re-sorted by parCampo before a binary search. Container
    ''' mode compares against glfCampoPesquisa. SQL without ORDER BY returns parOrdenaGrid.
    ''' Otherwise the first ORDER BY item, without any table prefix, is compared case-insensitively.
    ''' Example: "... ORDER BY c.Nome, c.Codigo" gives "Nome", so parCampo "Codigo" returns True.
    ''' </summary>
    Private Function zzzOrdenacaoCustomizada(ByVal parSQL As String, ByVal parCampo As String, Optional ByVal parOrdenaGrid As Boolean = False) As Boolean
        Dim posicaoInicial As Integer
        Dim strCampoOrderBy As String
        strCampoOrderBy = ""

        Try

            parCampo = zzzRemoveColchetes(parCampo)

            If glfTipoConsulta = enuTipoConsulta.eContainer Then
                zzzOrdenacaoCustomizada = zzzRemoveColchetes(glfCampoPesquisa) <> parCampo
                Exit Function
            End If

            posicaoInicial = InStr(1, parSQL, "ORDER BY ", vbTextCompare)
            If posicaoInicial <= 0 Then
                zzzOrdenacaoCustomizada = parOrdenaGrid
                Exit Function
            End If

            ' The added 9 is the length of "ORDER BY ", so the text starts at the first sort
            ' field.
            strCampoOrderBy = Trim(Mid(parSQL, posicaoInicial + 9))
            posicaoInicial = InStr(strCampoOrderBy, ",", vbTextCompare)
            If posicaoInicial > 0 Then strCampoOrderBy = (Trim(Microsoft.VisualBasic.Left(strCampoOrderBy, posicaoInicial - 1)))
            posicaoInicial = InStr(strCampoOrderBy, ".", vbTextCompare)
            If posicaoInicial > 0 Then strCampoOrderBy = (Mid(strCampoOrderBy, posicaoInicial + 1))

            zzzOrdenacaoCustomizada = UCase(strCampoOrderBy) <> UCase(parCampo)

        Catch ex As System.Exception

            If supTrataErro(Err(), "") Then
                Stop
            End If

            zzzOrdenacaoCustomizada = False

        End Try

    End Function

    ''' <summary>
    ''' Sorts by the column's field, descending when parIndex is 1. Container data sorts in memory.
    ''' Otherwise glfSQL's ORDER BY clause (from its last occurrence) is replaced or appended, the
    ''' query runs again, and the grid is rebound only when the new recordset is not empty.
    ''' </summary>
    Private Sub zzzOrdenaGrid(ByVal parIndex As Short, ByVal parColunaAtual As Short, ByVal parColumnIndex As Short)

        Try

            If glfTipoConsulta = enuTipoConsulta.eContainer Then
                glfContainer.OrderBy(trgLista.ColumnField(parColumnIndex))
                trgLista.RowIndex = 1
                trgLista.ColumnIndex = parColumnIndex
                trgLista.Refresh(0)
                Exit Sub
            End If

            If InStr(UCase(glfSQL), "ORDER BY") > 0 Then
                ' One surrounding bracket pair is stripped from the field. Example: glfSQL "SELECT
                ' * FROM T ORDER BY A", field "[Nome]" and parIndex 1 give "SELECT * FROM T  ORDER
                ' BY Nome DESC ".
                glfSQL = Mid(glfSQL, 1, InStrRev(UCase(glfSQL), "ORDER BY") - 1) & " ORDER BY " & If(Microsoft.VisualBasic.Left(glfCamposOrderBy(parColumnIndex), 1) = "[", Mid(glfCamposOrderBy(parColumnIndex), 2, VB6Methods.Len6(glfCamposOrderBy(parColumnIndex)) - 2), glfCamposOrderBy(parColumnIndex)) & If(parIndex = 1, " DESC ", "")
            Else
                glfSQL = glfSQL & " ORDER BY " & If(Microsoft.VisualBasic.Left(glfCamposOrderBy(parColumnIndex), 1) = "[", Mid(glfCamposOrderBy(parColumnIndex), 2, VB6Methods.Len6(glfCamposOrderBy(parColumnIndex)) - 2), glfCamposOrderBy(parColumnIndex)) & If(parIndex = 1, " DESC ", "")
            End If

            If Not supConsultaSQL(glfSQL, 0, glfDatabase, snfRegistros) Then Exit Sub

            If Not snfRegistros.EOF Then
                trgLista.Recordset = snfRegistros
                trgLista.RowIndex = 1
                trgLista.ColumnIndex = parColunaAtual
            End If

        Catch ex As System.Exception

            If supTrataErro(Err(), "") Then
                Stop
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Runs glbSQL with each "@" replaced by a LIKE pattern: the text with quotes doubled and a
    ''' trailing *, plus a leading * when chkPesquisa is checked. Example: "ab" checked gives LIKE
    ''' "*ab*". Blank text returns False without a query. No rows clears the grid and shows the
    ''' not-found panel.
    ''' </summary>
    Private Function zzzPesquisaBanco(ByVal parTexto As String) As Boolean
        Dim sNewset As DAORecordset

        Try

            picNaoEncontrouRegistro.Visible = False

            If Trim(parTexto) = "" Then Exit Function

            If Not supConsultaSQL(Replace(glbSQL, "@", " LIKE """ & If(chkPesquisa.Value = VBRUN.CheckBoxConstants.vbChecked, "*", "") & supDuplicaAspas(parTexto) & "*" & """", 1, -1, vbTextCompare), 0, glfDatabase, sNewset) Then Exit Function

            If sNewset.EOF Then
                sNewset.Close()
                ' The previous result is dropped, so afterwards snfRegistros is Nothing until the
                ' next successful search.
                snfRegistros = Nothing
                trgLista.RecordSource = ""
                picNaoEncontrouRegistro.Visible = True
                Exit Function
            End If

            snfRegistros = sNewset
            trgLista.Recordset = snfRegistros
            trgLista.ColumnDoNotFormat(2) = True
            trgLista.Refresh(0)
            trgLista.RowIndex = 1

            zzzPesquisaBanco = True

        Catch ex As System.Exception

            If supTrataErro(Err(), "") Then
                Stop
            End If

            zzzPesquisaBanco = False

        End Try

    End Function

    ''' <summary>
    ''' Moves the selection to the first row matching parTexto in the search column. A bookmark
    ''' column uses a prefix scan. Date and time columns use a contains or prefix scan. Numeric
    ''' columns need an exact match. A local DAO recordset uses FindFirst. The rest use a contains
    ''' scan or a binary prefix search. Only the last path returns True, and every loop checks
    ''' zzzContinuaPesquisa.
    ''' </summary>
    Private Function zzzPesquisaGrid(ByVal parTexto As String) As Boolean

        Dim Registro As Integer
        Dim blnUsaLike As Boolean
        Dim lngComParm As Integer
        Dim blnExibeMensagem As Boolean
        Dim tempoInicioPesquisa As Date
        Dim strParmPesquisa As String

        Dim lngBusca As Integer
        Dim intInicio As Integer
        Dim intFim As Integer
        Dim intMeio As Integer

        strParmPesquisa = ""

        Try

            lngComParm = VB6Methods.Len6(parTexto)

            '!-- Brinde
            If lngComParm = 0 Then
                trgLista.RowIndex = 1
                zzzPesquisaGrid = False
                Exit Function
            End If

            tempoInicioPesquisa = Now
            blnExibeMensagem = True

            If trgLista.ColumnType(glfColunaPesquisa) = SUGridColumnType.Bookmark Then
                For Registro = 1 To snfRegistros.RecordCount
                    If Not zzzContinuaPesquisa(blnExibeMensagem, tempoInicioPesquisa) Then Exit For
                    trgLista.ReferenceRow = Registro
                    ' Option Compare Text makes this prefix test case-insensitive.
                    If Microsoft.VisualBasic.Left(trgLista.ColumnText(glfColunaPesquisa), lngComParm) = parTexto Then
                        trgLista.RowIndex = Registro
                        Exit For
                    End If
                Next
                zzzPesquisaGrid = False
                Exit Function
            End If

            Select Case glfTipoPesquisa
                Case DAOEnums.DataTypeEnum.dbTime, DAOEnums.DataTypeEnum.dbDate, DAOEnums.DataTypeEnum.dbTimeStamp
                    For Registro = 1 To trgLista.Rows
                        If Not zzzContinuaPesquisa(blnExibeMensagem, tempoInicioPesquisa) Then Exit For
                        trgLista.ReferenceRow = Registro
                        If chkPesquisa.Value = VBRUN.CheckBoxConstants.vbChecked Then
                            blnUsaLike = (InStr(1, trgLista.ColumnText(glfColunaPesquisa), parTexto, vbTextCompare) > 0)
                        Else
                            blnUsaLike = (Microsoft.VisualBasic.Left(trgLista.ColumnText(glfColunaPesquisa), lngComParm) = parTexto)
                        End If
                        If blnUsaLike Then
                            trgLista.RowIndex = Registro
                            Exit For
                        End If
                    Next
                    zzzPesquisaGrid = False
                    Exit Function
                Case DAOEnums.DataTypeEnum.dbInteger, DAOEnums.DataTypeEnum.dbLong, DAOEnums.DataTypeEnum.dbCurrency, DAOEnums.DataTypeEnum.dbSingle, DAOEnums.DataTypeEnum.dbDouble, DAOEnums.DataTypeEnum.dbNumeric, DAOEnums.DataTypeEnum.dbDecimal, DAOEnums.DataTypeEnum.dbFloat
                    For Registro = 1 To trgLista.Rows
                        If Not zzzContinuaPesquisa(blnExibeMensagem, tempoInicioPesquisa) Then Exit For
                        trgLista.ReferenceRow = Registro
                        If trgLista.ColumnText(glfColunaPesquisa) = parTexto Then
                            trgLista.RowIndex = Registro
                            Exit For
                        End If
                    Next
                    zzzPesquisaGrid = False
                    Exit Function
            End Select

            ' With glbConnect empty in normal mode, the recordset finds the row itself. If the
            ' first record already starts with the text it stays there; otherwise FindFirst uses
            ' the upper-cased pattern, and a miss falls back to the first record. AbsolutePosition
            ' counts from 0, so 1 is added for the grid row.
            If glbConnect = "" And glfTipoConsulta = enuTipoConsulta.eNormal Then

                snfRegistros.MoveFirst()

                If InStr(snfRegistros(glfCampoPesquisa).Value, parTexto, vbTextCompare) <> 1 Then
                    snfRegistros.FindFirst(glfCampoPesquisa & " LIKE """ & If(chkPesquisa.Value = VBRUN.CheckBoxConstants.vbChecked, "*", "") & UCase(supDuplicaAspas(parTexto)) & "*""")
                    If snfRegistros.NoMatch Then snfRegistros.MoveFirst()
                End If

                trgLista.RowIndex = snfRegistros.AbsolutePosition + 1

                zzzPesquisaGrid = False
                Exit Function

            End If

            ' The contains scan walks forward by moving RowIndex one row at a time. It stops at
            ' the last row and then falls back to row 1.
            If chkPesquisa.Value = VBRUN.CheckBoxConstants.vbChecked Then

                trgLista.ReferenceRow = 0

                Do
                    If Not zzzContinuaPesquisa(blnExibeMensagem, tempoInicioPesquisa) Then
                        zzzPesquisaGrid = False
                        Exit Function
                    End If
                    ' InStr returns a position, and any value above 0 counts as a match.
                    If InStr(1, UCase(trgLista.ColumnText(glfColunaPesquisa)), UCase(parTexto), vbTextCompare) Then
                        If Registro <> 0 Then trgLista.RowIndex = Registro
                        zzzPesquisaGrid = False
                        Exit Function
                    Else
                        If Registro = trgLista.Rows Then
                            Exit Do
                        End If
                        Registro = Registro + 1
                        trgLista.RowIndex = Registro
                    End If
                Loop

                trgLista.RowIndex = 1

            Else

                strParmPesquisa = UCase(parTexto)
                intInicio = 1
                intFim = trgLista.Rows

                '!-- Verifica se é o caso de ordenar os registros antes de realizar a busca binária.
                If zzzOrdenacaoCustomizada(glfSQL, glfCampoPesquisa, True) Then
                    Call zzzOrdenaGrid(0, 1, glfColunaPesquisa)
                    glfOrdenacaoCustomizada = False
                End If

                Do

                    '!-- Busca onde os registros estão ordenados.
                    If glfOrdenacaoCustomizada Then

                        If Not zzzContinuaPesquisa(blnExibeMensagem, tempoInicioPesquisa) Then
                            zzzPesquisaGrid = False
                            Exit Function
                        End If

                        If zzzStrComp(UCase(Microsoft.VisualBasic.Left(trgLista.ColumnText(glfColunaPesquisa), VB6Methods.Len6(strParmPesquisa))), strParmPesquisa) = 0 Then
                            If Registro <> 0 Then trgLista.RowIndex = Registro
                            zzzPesquisaGrid = False
                            Exit Function
                        End If

                        If Registro = trgLista.Rows Then
                            Exit Do
                        End If

                        Registro = Registro + 1
                        trgLista.RowIndex = Registro

                        '!-- Busca binária.
                    Else

                        ' Finds the first row not below the text. Text at or below the first row
                        ' picks it, and text at or above the last row picks the last. Otherwise
                        ' the range shrinks, keeping text above intInicio and below intFim, until
                        ' the two are adjacent. Example: rows A,C,E,G with "D": mid C makes
                        ' intInicio 2, mid E makes intFim 3, so row 3 (E) is chosen.
                        trgLista.ReferenceRow = intInicio
                        If zzzStrComp(strParmPesquisa, UCase(trgLista.ColumnText(glfColunaPesquisa))) <= 0 Then
                            lngBusca = intInicio
                            Exit Do
                        End If

                        trgLista.ReferenceRow = intFim
                        If zzzStrComp(strParmPesquisa, UCase(trgLista.ColumnText(glfColunaPesquisa))) >= 0 Then
                            lngBusca = intFim
                            Exit Do
                        End If

                        If intInicio = (intFim - 1) Then
                            lngBusca = intFim
                            Exit Do
                        End If

                        intMeio = (intInicio + intFim) \ 2
                        trgLista.ReferenceRow = intMeio
                        If zzzStrComp(strParmPesquisa, UCase(trgLista.ColumnText(glfColunaPesquisa))) > 0 Then intInicio = intMeio Else intFim = intMeio

                    End If

                Loop

                ' The nearest row is selected even when its text does not start with the search
                ' text.
                trgLista.RowIndex = lngBusca

            End If

            zzzPesquisaGrid = True

        Catch ex As System.Exception

            If supTrataErro(Err(), "") Then
                Stop
            End If

            zzzPesquisaGrid = False

        End Try

    End Function

#End Region

End Class
