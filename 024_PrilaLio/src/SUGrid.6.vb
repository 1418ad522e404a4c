' Wires the grid's child controls to its behaviour: the in-cell editor mskEdit, the drawing
' surface picGrid, both scrollbars, and three hidden text boxes that catch focus arriving by Tab,
' by Shift+Tab, or while no editor is shown. picGrid_MouseDown records m_clickRow, m_clickColumn
' and m_mouseButton, and the later click, double-click and drag handlers read them. The focus
' handlers share m_lastControl, m_validated, m_exitReason, m_ignoreEnter and m_focused to decide
' whether to move to another cell, reject the move after a failed validation, or let focus leave
' the grid. Each focus handler raises m_focusAsync around a "_2" worker. BeginInit and EndInit set
' defaults and guarantee at least one layout before the first draw, and zzzBuildBookmarkArray
' loads recordset bookmarks and draws early once enough rows are known.
Option Compare Text
Option Explicit On
Imports VBLibrary
Imports VBLibrary.Events

Partial Public Class SUGrid
    Inherits SUUserControl
    Implements ISUGrid

#Region "Declarações"

#Region "Eventos"
#End Region

#Region "Variáveis Privadas"
#End Region

#Region "Variáveis Privadas WithEvents"
    ''' <summary>
    ''' BeginInit moves this box to Top -5000. Its Enter event, handled in txtFocusShiftTab_Enter_2,
    ''' is turned into a move to the previous column or an exit from the grid.
    ''' </summary>
    Private WithEvents txtFocusShiftTab As SUTextBox        'Controle para desativar a navegação do tab
    ''' <summary>
    ''' When this box receives focus, txtFocusTab_Enter_2 first validates the pending edit, then
    ''' moves to the next column, inserts a row, or hands focus to the next control.
    ''' </summary>
    Private WithEvents txtFocusTab As SUTextBox             'Controle para desativar a navegação do tab
    Private WithEvents imgButton As SUImage                 'Botão que abre os dialogs
    Private WithEvents scrHorizontal As SUHScrollBar        'Scrollbar
    ''' <summary>
    ''' The grid returns focus here after a cell move when no editor should hold it, and
    ''' txtFocusNull_Enter sends focus back to a visible editor while a row is being edited.
    ''' </summary>
    Private WithEvents txtFocusNull As SUTextBox            'Controle para desativar a navegação do tab
#End Region

#Region "Variáveis Privadas"
#End Region

#End Region

#Region "Manipulação de Eventos do Windows Forms"

#Region "Eventos de Edição"
    ''' <summary>
    ''' Grows the editor as the user types. In a column with an automatic scrollbar, text wider than
    ''' the editor switches it to multi-line and resizes it, and later resizes happen only when the
    ''' line count changes. Text longer than MaxLength is cut back to MaxLength, so pasting
    ''' "abcdefg" with MaxLength 5 leaves "abcde".
    ''' </summary>
    Private Sub mskEdit_Change() Handles mskEdit.Change
        ' Keeps its value between calls, so the check below compares the current LineCount with
        ' the count seen at the last resize.
        Static l_lineCount As Short
        Dim l_selStart As Integer

        If Column(CShort(ColumnIndex)).Scrollbar = SUGridScrollBar.Automatic AndAlso mskEdit.MultiLine = False AndAlso TextWidth(mskEdit.FormattedText) > mskEdit.Width Then
            ' The caret position is saved and restored around the switch to multi-line so the user
            ' keeps typing at the same place.
            l_selStart = mskEdit.TextBox.SelStart
            mskEdit.MultiLine = True
            zzzResizeEditBox()
            l_lineCount = mskEdit.LineCount
            mskEdit.TextBox.SelStart = l_selStart
        End If

        If l_lineCount <> mskEdit.LineCount AndAlso mskEdit.MultiLine Then
            l_lineCount = mskEdit.LineCount
            If mskEdit.LineCount > 1 Then zzzResizeEditBox()
        End If

        ' A MaxLength of 0 is treated as no limit, so truncation only runs for a positive limit.
        If VB6Methods.Len6(mskEdit.Text) > mskEdit.MaxLength AndAlso mskEdit.MaxLength <> 0 Then
            l_selStart = mskEdit.TextBox.SelStart
            mskEdit.Text = Strings.Left(mskEdit.Text, mskEdit.MaxLength)
            mskEdit.TextBox.SelStart = l_selStart
        End If
    End Sub

    ''' <summary>
    ''' Raises the grid's click for the cell recorded at mouse-down, not for the editor's own
    ''' position.
    ''' </summary>
    Private Sub mskEdit_Click() Handles mskEdit.Click
        zzzRaiseClick(m_clickRow, m_clickColumn, m_mouseButton)
    End Sub

    Private Sub mskEdit_ClickButton() Handles mskEdit.ButtonClick
        ' The grid's button event is raised only when the current column is configured with a
        ' button.
        If ColumnButton(CShort(ColumnIndex)) Then zzzRaiseButtonClick()
    End Sub

    Private Sub mskEdit_DblClick() Handles mskEdit.DblClick
        zzzRaiseDblClick(m_clickRow, m_clickColumn, m_mouseButton)
    End Sub

    Private Sub mskEdit_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskEdit.Enter
        ' A ColumnIndex of 0 means there is no current column, so entering the editor then changes
        ' no state.
        If ColumnIndex > 0 Then
            m_lastControl = mskEdit
            ' Clearing m_validated marks the cell as dirty, so txtFocusTab_Enter_2 and
            ' UserControl_ExitFocus_2 validate it before focus may move on.
            m_validated = False
            If m_lastRow <> RowIndex OrElse m_lastColumn <> ColumnIndex Then
                m_lastRow = RowIndex
                m_lastColumn = CShort(ColumnIndex)
            End If
            ' The alignment is applied later, through a queued call, once the current cell is
            ' settled.
            zzzBeginSetAlignment()
        End If
    End Sub

    Private Sub mskEdit_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles mskEdit.KeyDown
        OnKeyDown(KeyCode, Shift)
        ' OnKeyDown can set KeyCode to 0 through ByRef to consume the key, and a consumed key then
        ' skips grid navigation.
        If KeyCode <> 0 Then zzzHandleKey(KeyCode, Shift)
    End Sub

    Private Sub mskEdit_KeyPress(ByRef KeyAscii As Short) Handles mskEdit.KeyPress
        OnKeyPress(KeyAscii)
    End Sub

    Private Sub mskEdit_KeyUp(ByRef KeyCode As Short, ByRef Shift As Short) Handles mskEdit.KeyUp
        OnKeyUp(KeyCode, Shift)
    End Sub

    Private Sub mskEdit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskEdit.Leave
        ' The editor is hidden only after validation has succeeded. Otherwise it stays visible, so
        ' focus handlers can return focus to it.
        If m_validated Then mskEdit.Visible = False
    End Sub
#End Region

#Region "Eventos de UserControl"
    ''' <summary>
    ''' Completes a click on a data cell. m_changingColumn, set by the preceding mouse-down, makes
    ''' the click move the current cell, and a refused move raises no click at all. In a cycling
    ''' value-list column the cell takes the next list value, unless OnCellValidate cancels it, and
    ''' is then fetched and redrawn.
    ''' </summary>
    Private Sub picGrid_Click() Handles picGrid.Click
        zzzResetDrag()
        If m_clickRow <= Rows AndAlso Rows <> 0 AndAlso zzzIsValidVisibleColumn(m_clickColumn) Then
            If m_changingColumn Then
                m_changingColumn = False
                If zzzSetCurrentCell(m_clickRow, m_visibleColumns.Item(m_clickColumn)) = False Then Return
            End If

            Dim l_column As SUGridColumn = zzzVisibleColumn(m_clickColumn)
            ' Requiring m_clickRow > 0 excludes the header line. Both the column and the grid must
            ' be editable for the value to cycle.
            If l_column.VListCount > 0 AndAlso l_column.Editable AndAlso Me.Editable AndAlso l_column.VListCycle AndAlso m_clickRow > 0 Then
                ' m_buffer is indexed by the on-screen row, so the current row is converted with
                ' zzzVisibleRowIndex before it is read and before it is written back.
                Dim l_value As String = l_column.NextVListData(m_buffer.Item(zzzVisibleRowIndex(Me.RowIndex), Me.ColumnIndex))
                Dim l_cancel As Boolean = False
                OnCellValidate(Me.RowIndex, CShort(Me.ColumnIndex), l_value, l_cancel)
                If l_cancel = False Then
                    m_buffer.Item(zzzVisibleRowIndex(Me.RowIndex), Me.ColumnIndex) = l_value
                    zzzFetchData(Me.RowIndex, CShort(Me.ColumnIndex))
                    zzzDrawCell(Me.RowIndex, CShort(Me.ColumnIndex))
                End If
            End If
            l_column = Nothing

            zzzDrawRow(m_clickRow)
            zzzRaiseClick(m_clickRow, m_clickColumn, m_mouseButton)
            If RowIndex > 0 AndAlso ColumnIndex > 0 Then zzzBeginSetAlignment()
        End If

    End Sub

    Private Sub picGrid_DblClick() Handles picGrid.DblClick
        zzzResetDrag()
        If m_clickRow <= Rows AndAlso Rows <> 0 AndAlso zzzIsValidVisibleColumn(m_clickColumn) Then zzzRaiseDblClick(m_clickRow, m_clickColumn, m_mouseButton)
    End Sub

    ''' <summary>
    ''' The drop position is read from the current mouse state in the control's ScaleMode, not from
    ''' the x and y parameters, and is passed on through the drag-drop dispatcher.
    ''' </summary>
    Private Sub picGrid_DragDrop(ByRef source As Control, ByRef x As Single, ByRef y As Single) Handles picGrid.DragDrop
        Dim l_x, l_y As Single
        Dim l_button, l_shift As Short

        VB6Utils.GetMouseInfo(Me, l_button, l_shift, l_x, l_y, ScaleMode)
        VB6DragDropEventDispatcher.Raise(Me, "DragDrop", source, l_x, l_y)
    End Sub

    Private Sub txtFocusNull_Enter() Handles txtFocusNull.Enter
        m_lastControl = txtFocusNull

        ' m_editedRow > 0 means an edit is in progress, so focus goes back to whichever editor is
        ' showing instead of staying on this box.
        If m_editedRow > 0 Then
            If mskEdit.Visible Then
                zzzVoltaCampo(mskEdit, True)
            ElseIf cmbEdit.Visible Then
                zzzVoltaCampo(cmbEdit, True)
            End If
        End If
    End Sub

    Private Sub txtFocusNull_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles txtFocusNull.KeyDown
        OnKeyDown(KeyCode, Shift)
    End Sub

    Private Sub txtFocusNull_KeyPress(ByRef KeyAscii As Short) Handles txtFocusNull.KeyPress
        OnKeyPress(KeyAscii)
    End Sub

    Private Sub txtFocusNull_KeyUp(ByRef KeyCode As Short, ByRef Shift As Short) Handles txtFocusNull.KeyUp
        OnKeyUp(KeyCode, Shift)
    End Sub

#End Region

#Region "Eventos de Picture"
    Private Sub picGrid_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single) Handles picGrid.MouseDown
        Dim line As Integer

        zzzResetDrag()
        m_mouseOnSelector = False
        m_mouseButton = Button
        line = zzzRowOnPoint(Y)
        If line > 0 Then
            m_clickRow = line + TopRow - 1
        Else
            m_clickRow = 0
        End If
        m_clickColumn = zzzColumnAtPoint(X)
        If Rows <> 0 AndAlso m_clickRow <= Rows Then
            Dim l_cancel As Boolean = False
            If m_clickColumn > 0 Then
                OnClickOnPoint(m_clickRow, m_visibleColumns.Item(m_clickColumn), m_mouseButton, l_cancel)
            Else
                OnClickOnPoint(m_clickRow, m_clickColumn, m_mouseButton, l_cancel)
            End If

            If l_cancel = False Then
                ' A right-click with a popup menu shows the menu and skips all drag, sort and
                ' cell-change preparation.
                If Button = VBRUN.MouseButtonConstants.vbRightButton AndAlso HasPopUpMenu Then
                    MenuShow(-1000, -1000)
                    Exit Sub
                End If

                ' Only a left press on a data line arms a drag. picGrid_MouseMove starts the drag
                ' once the mouse moves with the button still held.
                If line > 0 AndAlso Button = VBRUN.MouseButtonConstants.vbLeftButton Then
                    m_dragColumn = m_visibleColumns.Item(m_clickColumn)
                    m_dragRow = m_clickRow
                End If

                ' A header click sorts only when the grid has focus, Sorted is set, the grid is
                ' not editable, and the column is bound to a field.
                If line = 0 AndAlso m_focused AndAlso Sorted AndAlso Editable = False AndAlso String.IsNullOrWhiteSpace(zzzVisibleColumn(m_clickColumn).Field) = False Then
                    ' é possível ordenar o recordset
                    m_recordset.Sort = zzzVisibleColumn(m_clickColumn).Field
                    m_recordset = m_recordset.OpenRecordset(Nothing, Nothing)
                    ' Moving to the last record makes RecordCount complete before
                    ' zzzBuildBookmarkArray sizes m_bookmarks from it.
                    m_recordset.MoveLast(0)
                    zzzBuildBookmarkArray()
                    m_refreshData = True
                    zzzRefresh()
                End If

                If line = 0 AndAlso imgButton.Visible Then imgButton.Visible = False

                ' Read by picGrid_Click, so the current cell changes only when a press on a data
                ' cell is followed by a click.
                If line > 0 AndAlso m_clickColumn > 0 Then m_changingColumn = True

            End If
        End If
    End Sub

    ''' <summary>
    ''' Updates the tooltip and starts drags. The tooltip is rebuilt only when the pointer enters a
    ''' cell whose row-and-column id differs from the last one, and it is hidden over the header,
    ''' the selector, rows past the end, during a drag, or while the grid lacks focus.
    ''' </summary>
    Private Sub picGrid_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single) Handles picGrid.MouseMove
        Static l_toolTipId As String

        If Rows <> 0 Then
            Dim l_line As Integer = zzzRowOnPoint(Y)
            Dim l_index As Integer = l_line + TopRow - 1


            If l_index > Me.Rows Then
                zzzShowToolTip(False)
                l_toolTipId = String.Empty
                Exit Sub
            End If

            If zzzColumnAtPoint(X) = 0 OrElse l_line = 0 OrElse m_drag OrElse m_focused = False OrElse m_showToolTip = False Then
                zzzShowToolTip(False)
                l_toolTipId = String.Empty
            Else
                ' zzzColumnAtPoint returns a visible-column position, which m_visibleColumns
                ' translates to the real column number used by the tooltip settings.
                Dim l_column As Short = m_visibleColumns(CInt(zzzColumnAtPoint(X)))
                Dim l_id As String = l_index & l_column
                If l_toolTipId <> l_id Then
                    l_toolTipId = l_id
                    zzzShowToolTip(False)

                    Dim l_change As Boolean = True
                    Dim l_text As String = String.Empty

                    Select Case ColumnToolTipType(l_column)
                        Case SUGridToolTipType.None
                            l_change = False
                            zzzShowToolTip(False)
                        Case SUGridToolTipType.Text
                            l_text = ColumnToolTipText(l_column)
                        Case SUGridToolTipType.Column
                            ' The buffer is read by screen line (l_line), not by absolute row
                            ' (l_index).
                            l_text = m_buffer(l_line, l_column)
                        Case SUGridToolTipType.Recordset
                            ' In linked mode the recordset is moved to the hovered row to read the
                            ' value and then moved back to the current row, so the current record
                            ' is unchanged afterwards.
                            If Me.DataMode = SUGridDataMode.Linked Then zzzSetBookMark(l_index)
                            l_text = CStr(m_recordset(ColumnToolTipText(l_column)).Value)
                            If Me.DataMode = SUGridDataMode.Linked AndAlso RowIndex <> 0 Then zzzSetBookMark(RowIndex)
                        Case SUGridToolTipType.FetchEvent
                            If Me.DataMode = SUGridDataMode.Linked Then zzzSetBookMark(l_index)
                            OnFetchToolTip(l_index, l_column, m_buffer(l_line, l_column), l_text)
                            If Me.DataMode = SUGridDataMode.Linked AndAlso RowIndex <> 0 Then zzzSetBookMark(RowIndex)
                    End Select

                    If l_change AndAlso String.IsNullOrWhiteSpace(l_text) = False Then
                        ToolTip1.SetToolTip(Me.picGrid, l_text)
                        zzzShowToolTip(True)
                    End If
                End If

            End If

            ' A drag starts on the first move with the left button held after a press armed
            ' m_dragRow and m_dragColumn. When the cell or the grid is not editable, OnCellDrag is
            ' raised and the drag state is reset at once.
            If m_dragRow <= Rows AndAlso m_drag = False AndAlso Button = VBRUN.MouseButtonConstants.vbLeftButton AndAlso m_dragRow >= 1 AndAlso m_dragColumn >= 1 Then
                m_drag = True

                If ColumnEditable(m_dragColumn) = False OrElse Editable = False Then
                    OnCellDrag(m_dragRow, m_dragColumn)
                    zzzResetDrag()
                End If
            End If
        End If
    End Sub

    Private Sub picGrid_MouseUp(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single) Handles picGrid.MouseUp
        zzzResetDrag()
        ' A non-zero m_columnMove marks a column being moved. The column is redrawn, and if the
        ' release point is inside the control its order becomes the visible position under the
        ' pointer.
        If m_columnMove <> 0 Then
            zzzDrawColumn(m_visibleColumns.Item(m_columnMove))
            If X > 0 AndAlso Y > 0 Then ColumnOrder(m_visibleColumns.Item(m_columnMove)) = zzzColumnAtPoint(X)
            m_columnMove = 0
        End If
    End Sub
#End Region

#Region "Eventos de Scroll Horizontal"
    ''' <summary>
    ''' Scrolls columns to follow the horizontal bar, whose Value is a position in m_visibleColumns.
    ''' m_dontScroll is raised while FirstVisibleColumn is assigned. If that assignment changes the
    ''' bar and re-enters this handler, the re-entry only records the value and clears the flag.
    ''' </summary>
    Private Sub scrHorizontal_Change() Handles scrHorizontal.Change
        Static l_lastValue As Short

        If scrHorizontal.Visible Then
            If m_dontScroll Then
                l_lastValue = scrHorizontal.Value
                m_dontScroll = False
            Else
                Dim l_horizontalScroll As SUHScrollBar = Me.scrHorizontal
                m_dontScroll = True

                ' The direction is found by comparing with the value stored at the previous call.
                ' No move happens when the last value was already at Min (for left) or at Max (for
                ' right).
                If l_horizontalScroll.Value < l_lastValue Then
                    ' a scrollbar se moveu para a esquerda
                    If l_lastValue > l_horizontalScroll.Min Then
                        Me.FirstVisibleColumn = m_visibleColumns.Item(l_horizontalScroll.Value)
                    End If
                ElseIf l_horizontalScroll.Value > l_lastValue Then
                    If l_lastValue < l_horizontalScroll.Max Then
                        Me.FirstVisibleColumn = m_visibleColumns.Item(l_horizontalScroll.Value)
                    End If
                End If
                m_dontScroll = False
                l_lastValue = l_horizontalScroll.Value
            End If
        End If
    End Sub

    Private Sub scrVertical_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles scrVertical.ValueChanged
        ' A pending m_dontScroll is consumed by one value change, so a programmatic update of the
        ' bar does not reset TopRow.
        If m_dontScroll = True Then
            m_dontScroll = False
            Exit Sub
        End If

        TopRow = scrVertical.Value
    End Sub
#End Region

#Region "Eventos de Gotfocus Shift+Tab"

    Private Sub txtFocusShiftTab_Enter() Handles txtFocusShiftTab.Enter
        m_focusAsync = True
        txtFocusShiftTab_Enter_2()
        m_focusAsync = False
    End Sub

    Private Sub txtFocusShiftTab_Enter_2()
        Dim line As Integer, fIgnore As Boolean
        Dim fCancel As Boolean

        ' Ignored while the grid itself is moving cells, while the grid is not focused, or when
        ' focus did not come from the editor, the combo editor or txtFocusNull.
        If m_ignoreEnter Then Return
        If m_focused = False Then Exit Sub
        If m_lastControl IsNot mskEdit AndAlso m_lastControl IsNot cmbEdit AndAlso m_lastControl IsNot txtFocusNull Then Exit Sub

        line = -1
        If RowIndex > 0 AndAlso AllowTabs Then
            fIgnore = m_ignoreEnter
            ' m_ignoreEnter is raised while moving back one column, so focus changes caused by
            ' that move do not re-enter the sentinel handlers, and its earlier value is restored
            ' afterwards.
            m_ignoreEnter = True
            line = zzzSetNextColumn(-1)
            m_ignoreEnter = fIgnore
        End If

        ' A line of -1 is left when tabs are disabled, when no row is current, or when
        ' zzzSetNextColumn found no earlier column.
        If line = -1 OrElse AllowTabs = False Then
            ' não foi possível ir para a coluna anterior, a grid vai perder o foco
            m_exitReason = SUGridExitReason.ShiftTab
            ' If OnLeaving cancels, the grid keeps focus and the exit is treated as an outside
            ' click. Otherwise the current cell is cleared and focus moves to the previous
            ' control.
            OnLeaving(m_exitReason, fCancel)

            If fCancel Then
                m_exitReason = SUGridExitReason.OutsideClick
            Else
                If zzzSetCurrentCell(0, 0) Then zzzSelectNextControl(False)
            End If
            Exit Sub
        End If

        zzzVoltaCampo(txtFocusNull)
    End Sub
#End Region

#Region "Eventos de Gotfocus Tab"
    Private Sub txtFocusTab_Enter() Handles txtFocusTab.Enter
        m_focusAsync = True
        txtFocusTab_Enter_2()
        m_focusAsync = False
    End Sub

    ''' <summary>
    ''' Handles Tab leaving the last editor. A failed validation reopens the editor and stays. An
    ''' empty-line exit deletes the row when that is configured. Otherwise the handler tabs to the
    ''' next column, possibly inserting a new row, and only when nothing keeps focus in the grid
    ''' does it raise OnLeaving and select the next control.
    ''' </summary>
    Private Sub txtFocusTab_Enter_2()
        Dim lineCol As Integer
        Dim fCancel As Boolean

        m_lastControl = txtFocusTab
        If m_ignoreEnter Then Exit Sub

        If Me.Editable AndAlso m_validated = False Then
            Dim ignore As Boolean
            ignore = m_ignoreEnter
            m_ignoreEnter = True

            m_validated = zzzValidateCurrentCell(False, False, False)

            m_ignoreEnter = ignore
            If m_validated = False Then
                ' The editor is reopened only if the current cell is visible, and m_exitReason
                ' records Tab for the next attempt.
                If CurCellVisible Then zzzEdit()
                m_exitReason = SUGridExitReason.Tab
                Exit Sub
            End If
        End If

        If m_exitReason = SUGridExitReason.EmptyLine Then
            If (Me.Editable AndAlso Me.RemoveEmptyRowOnExit) Then OnRowDelete(RowIndex)
        Else
            m_exitReason = SUGridExitReason.Tab

            If Me.AllowTabs AndAlso Me.Rows <> 0 Then
                'anda o tab
                lineCol = zzzSetNextColumn(1)
                ' A result of 0 keeps focus inside the grid. An editable grid ends the handler
                ' through the label, and a read-only grid returns focus to txtFocusNull.
                If lineCol = 0 Then
                    If Editable Then GoTo naoFoiEmborro
                    zzzVoltaCampo(txtFocusNull)
                    Exit Sub
                End If

                If Editable Then
                    ' OnRowInsert may decline to add a row, so the row count is compared before
                    ' and after. For example, with 5 rows and row 5 current, an added row gives
                    ' Rows 6 with RowIndex still 5.
                    Dim lastRow As Integer = Me.Rows
                    OnRowInsert(RowIndex + 1)
                    If lastRow < Me.Rows AndAlso RowIndex = lastRow Then
                        ' If the cursor is on m_lastStopColumn, the handler tabs on into the new
                        ' row. From any other column, focus simply stays in the grid.
                        If ColumnIndex <> m_lastStopColumn Then GoTo naoFoiEmborro
                        zzzSetNextColumn(1)
                        Exit Sub
                    End If
                End If
            End If
        End If


        fCancel = False
        OnLeaving(m_exitReason, fCancel)

        ' A cancelled exit reselects the current cell and resets the reason to OutsideClick, so
        ' the grid keeps focus.
        If fCancel Then
            zzzSetCurrentCell(RowIndex, ColumnIndex)
            m_exitReason = SUGridExitReason.OutsideClick
            Exit Sub
        End If

        zzzSelectNextControl(True)
naoFoiEmborro:

    End Sub
#End Region

#Region "Eventos do UserControl"
    Private Sub UserControl_Click() Handles MyBase.Click
        ' These events are raised only when the preceding mouse-down on the line selector moved
        ' the current cell, and they report column 0.
        If RowIndex > Rows OrElse Rows = 0 OrElse m_mouseOnSelector = False Then Exit Sub
        zzzRaiseClick(RowIndex, 0, m_mouseButton)
    End Sub

    Private Sub UserControl_DblClick() Handles MyBase.DblClick
        If RowIndex > Rows OrElse Rows = 0 OrElse m_mouseOnSelector = False Then Exit Sub
        zzzRaiseDblClick(RowIndex, 0, m_mouseButton)
    End Sub

    ''' <summary>
    ''' Under Mono the Leave of the field the focus comes from is raised once the focus has moved (BravoVex.OnLeave):
    ''' EnterFocus waits for it, as on .NET, where that Leave may first fill the grid (a processo's rows); not when
    ''' the Leave sent the focus back.
    ''' </summary>
    Protected Overrides Sub OnEnter(e As EventArgs)
        If BravoVex.LeavePending(Me) Then
            ' The deferred call checks ContainsFocus when it runs, so the base OnEnter is skipped
            ' if focus has already moved elsewhere.
            BeginInvoke(Sub() If ContainsFocus Then MyBase.OnEnter(e))
        Else
            MyBase.OnEnter(e)
        End If
    End Sub

    Private Sub UserControl_EnterFocus() Handles Me.EnterFocus
        m_focusAsync = True
        UserControl_EnterFocus_2()
        ' Tab stops are enabled through a queued call once pending messages are processed, whereas
        ' UserControl_ExitFocus disables them immediately.
        BeginInvoke(Sub()
                        zzzTabStop(True)
                    End Sub)
        m_focusAsync = False
    End Sub

    ''' <summary>
    ''' Prepares the grid when it gains focus. An empty grid either gets a blank row (editable grid
    ''' with InsertEmptyRowOnEnter) or stays unfocused. The header is redrawn, and focus is then
    ''' placed: back in a visible editor, on the last row's first stop in an editable grid, or on
    ''' the first row and first visible column followed by txtFocusNull in a read-only grid.
    ''' </summary>
    Private Sub UserControl_EnterFocus_2()
        m_lastControl = Nothing
        m_focused = False
        m_exitReason = SUGridExitReason.OutsideClick

        ' After the insert, Rows is not checked again, so the code goes on as if the grid had
        ' rows.
        If Rows = 0 AndAlso Me.Editable AndAlso Me.InsertEmptyRowOnEnter Then
            ' inserir uma linha vazia
            OnRowInsert(1)
        ElseIf Rows = 0 Then
            Exit Sub
        End If

        m_focused = True
        m_showToolTip = True

        ' redraw header with focus
        If String.IsNullOrEmpty(Header) = False Then
            zzzDrawTitle()
        Else
            zzzDrawHeaders()
        End If

        ' A 1x1 rectangle at the mouse position tests whether the held left button is over the
        ' control. In that case no cell is selected, so the pending click decides the cell.
        If Control.MouseButtons = Windows.Forms.MouseButtons.Left AndAlso Me.ClientRectangle.IntersectsWith(New Rectangle(PointToClient(Control.MousePosition), New Size(1, 1))) Then
            ' estão clicando e segurando o botăo no grid, năo dá foco para ninguém
            Exit Sub
        End If

        If RowIndex > 0 AndAlso CurCellVisible = False Then
            CurCellVisible = True
        End If

        If mskEdit.Visible Then
            zzzVoltaCampo(mskEdit)
            Exit Sub
        ElseIf cmbEdit.Visible Then
            zzzVoltaCampo(cmbEdit)
            Exit Sub
        End If

        If Me.Editable Then
            If RowIndex = 0 Then
                ' se năo estava em edit mode, vai para última linha
                RowIndex = Rows
                Col = 0
                zzzSetNextColumn(1)
                Exit Sub
            Else
                zzzDrawRow(RowIndex)
                zzzSetCurrentCell(RowIndex, ColumnIndex)
                Exit Sub
            End If
        Else
            If RowIndex = 0 Then
                ' In a read-only grid with no current row, the first row and first visible column
                ' are selected. If that fails, the handler exits without touching focus.
                If zzzSetCurrentCell(1, m_visibleColumns.Item(1)) = False Then Exit Sub
            Else
                If zzzSetCurrentCell(RowIndex, ColumnIndex) = False Then Exit Sub
                zzzDrawRow(RowIndex)
            End If
            zzzVoltaCampo(txtFocusNull)
        End If
    End Sub

    Private Sub UserControl_ExitFocus() Handles Me.ExitFocus
        m_focusAsync = True
        UserControl_ExitFocus_2()
        zzzTabStop(False)
        m_focusAsync = False
    End Sub

    ''' <summary>
    ''' Decides whether focus may leave. It returns early when there is no form, when an MDI child
    ''' is not the active child, or when no active control is found. Validation runs only if the
    ''' target control has CausesValidation set. A failed cell, or a row whose zzzValidateColumns
    ''' returns a non-zero column, pulls focus back to the grid on that cell.
    ''' </summary>
    Private Sub UserControl_ExitFocus_2()
        Dim f As Form, c As Control, ColunaInvalida As Short

        m_lastControl = Nothing


        f = Me.FindForm
        If f Is Nothing OrElse (f.IsMdiChild AndAlso f.MdiParent.ActiveMdiChild IsNot f) Then Exit Sub

        c = ControlsUtil.RealActiveControl(f)
        If c Is Nothing Then Exit Sub


        ' Houve ou năo uma mudança real no foco. Antes de comparar esse
        ' "active control" com o anterior, valide o campo que estava com foco.
        If Me.Editable AndAlso m_validated = False AndAlso c.CausesValidation Then
            ' Valida o item que está com foco
            m_validated = zzzValidateCurrentCell(False, False, False)

            If m_validated = False Then
                ' Năo permite a alteraçăo de foco, deixando com foco o controle que estava
                ' sendo editado
                zzzVoltaCampo(Me)
                Exit Sub

            Else

                ' teste de linha vazia
                If RowIndex = Rows AndAlso m_exitReason = SUGridExitReason.EmptyLine Then
                    If Me.RemoveEmptyRowOnExit = True Then
                        OnRowDelete(RowIndex)
                    End If

                ElseIf RowIndex <= Rows AndAlso RowIndex > 0 Then
                    ' zzzValidateColumns returns 0 when the row passes, otherwise the column
                    ' number to return to.
                    ColunaInvalida = zzzValidateColumns(RowIndex, CShort(ColumnIndex), True)

                    If ColunaInvalida <> 0 Then
                        zzzVoltaCampo(Me)
                        zzzSetCurrentCell(RowIndex, ColunaInvalida)
                        Exit Sub
                    End If
                End If

            End If
        End If

        ' From here the exit is accepted. The final validation call passes True as its first
        ' argument, and its result is not used.
        m_focused = False
        zzzValidateCurrentCell(True, False, False)

        Select Case ExitMode
            Case SUGridSelectionExitMode.Hide
                Dim save As Integer
                ' RowIndex is saved because assigning Row = 0 changes it, and the row must still
                ' be redrawn at its real index.
                save = RowIndex
                ' Row is cleared so the row is drawn without focus. Hide restores the row
                ' afterwards, while Clear also clears the column.
                Row = 0

                If imgButton.Visible Then imgButton.Visible = False
                If zzzIsRowVisible(save) Then zzzDrawRow(save)

                Row = save
            Case SUGridSelectionExitMode.Clear
                Dim save As Integer
                save = RowIndex
                Row = 0

                If imgButton.Visible Then imgButton.Visible = False
                If zzzIsRowVisible(save) Then zzzDrawRow(save)

                ' Clear leaves Row at 0 and also clears the column, so the next EnterFocus starts
                ' with no current cell.
                Col = 0
        End Select

        ' redraw header with focus
        If String.IsNullOrEmpty(Header) = False Then
            zzzDrawTitle()
        Else
            zzzDrawHeaders()

        End If
    End Sub

    ''' <summary>
    ''' Sets runtime defaults once, as the ObjectIsInitializing guard shows. The title height is the
    ''' height of "M" in the control's scale units plus 45. picGrid is pinned at 0,0, and the
    ''' editors and focus sentinels are placed at Top -5000.
    ''' </summary>
    Protected Overrides Sub BeginInit()
        If ObjectIsInitializing Then Return

        m_buffer.Resize(0, 0)
        m_validated = True
        m_dataMode = SUGridDataMode.None
        m_extendLastColumn = True

        ' set the title visibility, text, and layout
        m_headerVisible = True
        m_header = String.Empty
        m_headerAlign = SUGridAlignment.Center
        m_headerBackColor = SystemColors.Control
        m_titleHeight = TextHeight("M") + 45
        m_inactiveBackColor = SystemColors.Control
        m_inactiveForeColor = SystemColors.ControlText
        m_style = SUGridStyle.Normal
        m_vertScrollBar = SUGridScrollBar.Automatic
        m_refreshOrder = True
        m_firstVisibleColumn = 1

        ' design time layout
        picGrid.Top = 0
        picGrid.Left = 0

        picGrid.BackColor = BackColor
        picGrid.ForeColor = ForeColor
        mskEdit.Top = -5000
        cmbEdit.Top = -5000
        txtFocusNull.Top = -5000
        txtFocusTab.Top = -5000
        txtFocusShiftTab.Top = -5000
    End Sub

    ''' <summary>
    ''' After properties load, guarantees at least one layout holding one default column, and
    ''' changes LayoutIndex 0 to 1 so a layout is active. It then fixes a flat, single border,
    ''' draws, and disables tab stops until focus enters. MyBase.EndInit is called even while still
    ''' initializing.
    ''' </summary>
    Protected Overrides Sub EndInit()
        If ObjectIsInitializing = False Then
            If m_layouts.Count = 0 Then
                Dim l_layout As New SUGridLayout

                l_layout.Columns.Add(New SUGridColumn)
                m_layouts.Add(l_layout)
            End If

            If LayoutIndex = 0 Then LayoutIndex = 1

            MyBase.Appearance = VB6AppearanceConstants.vbFlat
            MyBase.BorderStyle = VB6BorderStyleConstants.vbFixedSingle

            zzzEnableDraw()
            zzzDraw()
            zzzTabStop(False)
        End If

        MyBase.EndInit()
    End Sub

    ''' <summary>
    ''' Scrolls three SmallChange steps per wheel notch and ignores the wheel when the vertical bar
    ''' is hidden. For example, with Rows 100, Maximum 109, LargeChange 10 and Value 98, scrolling
    ''' down gives 101, which is clamped to Rows and to Maximum - LargeChange + 1, giving 100. The
    ''' value change then moves TopRow through scrVertical_ValueChanged.
    ''' </summary>
    Protected Overrides Sub OnMouseWheel(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseWheel(e)

        If m_vertScrollBarVisible = False Then Exit Sub
        With scrVertical
            If e.Delta < 0 Then
                If .Value < Me.Rows Then
                    'rotação backward
                    ' 3 é o mesmo valor default do listview
                    Dim newValue As Integer = .Value + .SmallChange * 3
                    ' Maximum - LargeChange + 1 is the highest value a Windows Forms scrollbar
                    ' reaches through user interaction, so the wheel stops at the same point as
                    ' the bar.
                    If newValue > Me.Rows Then newValue = Me.Rows
                    ' não pode passar do máximo, não o máximo modificado, mas o máximo que a barra pode rolar + 1
                    .Value = If(newValue > .Maximum - .LargeChange + 1, .Maximum - .LargeChange + 1, newValue)
                End If
            Else
                If .Value > .Minimum Then
                    'rotação forward
                    ' 3 é o mesmo valor default do listview
                    Dim newValue As Integer = .Value - .SmallChange * 3
                    If newValue < .Minimum Then newValue = .Minimum
                    .Value = newValue
                End If
            End If
        End With
    End Sub

    Private Sub UserControl_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles Me.KeyDown
        ' Keys are skipped while mskEdit has focus, because mskEdit_KeyDown already routes them to
        ' zzzHandleKey, and handling them here too would apply each key twice.
        If KeyCode <> 0 AndAlso ActiveControl IsNot mskEdit Then zzzHandleKey(KeyCode, Shift)
    End Sub

    Private Sub UserControl_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single) Handles Me.MouseDown
        m_mouseButton = Button
        If LineSelector AndAlso Rows <> 0 Then
            Dim l_line As Integer
            If String.IsNullOrEmpty(Header) = False Then Y = Y - m_titleHeight

            l_line = zzzRowOnPoint(Y)
            If l_line <> 0 AndAlso l_line + TopRow - 1 <= Rows Then
                Dim l_row As Integer
                Dim l_cancel As Boolean = False

                l_row = l_line + TopRow - 1
                OnClickOnPoint(l_row, 0, Button, l_cancel)
                If l_cancel = False Then
                    If Button = VBRUN.MouseButtonConstants.vbRightButton Then
                        If HasPopUpMenu Then MenuShow(-1000, -1000)
                    Else
                        m_mouseOnSelector = zzzSetCurrentCell(l_row, ColumnIndex)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Redraws on resize unless m_ignoreResize is set, there is no active layout, or the parent
    ''' form is minimized. An empty grid gets a full draw, and a filled one gets a refresh.
    ''' </summary>
    Private Sub UserControl_Resize() Handles Me.Resize
        Dim l_parentForm As Form

        If m_ignoreResize = False AndAlso ActiveLayout IsNot Nothing Then
            l_parentForm = Me.FindForm
            If l_parentForm Is Nothing OrElse l_parentForm.WindowState <> FormWindowState.Minimized Then
                If Rows = 0 Then
                    zzzDraw()
                Else
                    zzzRefresh()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' At design time the container frame is hidden and the active layout's column headers are
    ''' written as bracketed text at 3,3, for example "[Code] [Name] ".
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)

        ' update the draw in design mode
        If DesignMode Then
            With fraContainer
                If .Visible Then .Visible = False
            End With

            If ActiveLayout IsNot Nothing Then
                Dim l_buffer As New System.Text.StringBuilder

                For Each column As SUGridColumn In ActiveLayout.Columns
                    l_buffer.Append("[")
                    l_buffer.Append(column.Header)
                    l_buffer.Append("] ")
                Next

                e.Graphics.DrawString(l_buffer.ToString, MyBase.Font, Brushes.Black, New PointF(3, 3))
            End If
        End If
    End Sub

    Protected Overrides Sub UserControl_Terminate_VB6()
        zzzCloseRecordset()
    End Sub
#End Region

#End Region

#Region "Rotinas Privadas"

#Region "Avalia Expressão"
    ' obter o valor de estrutura de expressões
    ' conforme definição em clsAnalisadorExpressoes de analisador.bas
    Private Function zzzAvaliaExpressao(ByVal parExpressao As String) As String
        ' Creates the expression evaluator late-bound from its ProgID on every call. Appending
        ' String.Empty turns a Nothing or DBNull result into an empty string.
        Dim l_object As Object

        l_object = VB6Methods.CreateObject6("suAnaExp.clsAnalisadorExpressoes", "")

        zzzAvaliaExpressao = l_object.AvaliaExpressao(parExpressao) & String.Empty
    End Function

    Private Function zzzAvaliaExpressaoEx(ByVal parExpressao As String, ByVal parRecordset As DAORecordset, ByVal parBookmark As Object) As String
        Dim l_object As Object

        l_object = VB6Methods.CreateObject6("suAnaExp.clsAnalisadorExpressoes", "")

        zzzAvaliaExpressaoEx = l_object.AvaliaExpressao(parExpressao, parRecordset, parBookmark) & String.Empty
    End Function
#End Region

#Region "Começa a setar o alinhamento"
    ''' <summary>
    ''' The lambda reads RowIndex and ColumnIndex when it runs, not when it is queued, so the
    ''' alignment follows the cell that is current at that moment.
    ''' </summary>
    Private Sub zzzBeginSetAlignment()
        BeginInvoke(Sub()
                        mskEdit.Alignment = CType(zzzRaiseGetCellAttributes(RowIndex, CShort(ColumnIndex)).Alignment, BravoVexAlignment)
                    End Sub)
    End Sub
#End Region

#Region "Texto da Coluna Boundada"
    ''' <summary>
    ''' Reads the bound field of a row without moving the current record: the bookmark is copied,
    ''' the row is visited, and the bookmark is restored. A row past Rows yields an empty string,
    ''' and a null field also yields an empty string.
    ''' </summary>
    Private Function zzzBoundColumnText(ByVal parRow As Integer, ByVal parColumn As Short) As String
        Dim l_currentBookmark As Object

        l_currentBookmark = VB6Support.CloneArray6(m_recordset.Bookmark, False)

        If parRow <= Rows Then zzzSetBookMark(parRow)

        zzzBoundColumnText = String.Empty
        If parRow <= Rows Then zzzBoundColumnText = m_recordset.Fields(Column(parColumn).Field).Value & String.Empty

        m_recordset.Bookmark = CType(VB6Support.CloneArray6(l_currentBookmark), Byte())
    End Function
#End Region

#Region "Contrução Array de Marcações"
    ''' <summary>
    ''' Fills m_bookmarks, a 1-based array sized from RecordCount with slot 0 unused, with one
    ''' bookmark per record. Once twice m_visibleRows bookmarks are collected (20 when 10 rows are
    ''' visible), the grid is cleared, sized and drawn early. It returns True only if that early
    ''' draw happened, so fewer records give False.
    ''' </summary>
    Private Function zzzBuildBookmarkArray() As Boolean
        Dim l_full As Boolean
        Dim l_bookmarkCount As Integer

        m_recordset.MoveFirst()
        ReDim m_bookmarks(m_recordset.RecordCount)
        While m_recordset.EOF = False
            l_bookmarkCount = l_bookmarkCount + 1
            m_bookmarks(l_bookmarkCount) = m_recordset.Bookmark

            If l_full = False AndAlso l_bookmarkCount >= m_visibleRows * 2 Then
                l_full = True
                Clear() ' Limpa o conteúdo da grade no caso de haver novo conjunto de registros por alterações de VisibleRows
                m_refreshData = True ' marcação para recarregar o buffer
                Rows = m_recordset.RecordCount
                ' m_buildingRecordset is lowered only for the draw and raised again afterwards.
                ' The recordset is then put back on the last collected bookmark, because drawing
                ' may move it, and the loop resumes from there.
                m_buildingRecordset = False
                zzzEnableDraw()
                zzzDraw()
                m_buildingRecordset = True
                m_recordset.Bookmark = CType(m_bookmarks(l_bookmarkCount), Byte())
            End If
            m_recordset.MoveNext()
        End While
        zzzBuildBookmarkArray = l_full
    End Function
#End Region

#End Region


End Class
