' Private helpers of the grid control that keep its current cell, its row buffer and its editors
' in step. zzzSetCurrentCell is the hub: it lets OnCellWillChange cancel or redirect a move,
' validates the open editor and the required columns of the row being left through zzzValidateCell
' and zzzValidateColumns, then updates Row and Col, scrolls, redraws and raises the row, column
' and cell change events. m_buffer holds the rows shown from TopRow down, addressed through
' zzzVisibleRowIndex. zzzRefreshDataBuffer refills it either from fetch events or, in bound mode,
' from the recordset positioned by bookmarks. Flags such as m_ignoreEnter, m_keepValue and
' m_dontScroll are shared with other handlers and are set around event raising and scrollbar
' changes, and Option Compare Text makes the string comparisons in this file ignore case.
Option Compare Text

Imports VBLibrary
Imports VBLibrary.VB6Methods

Partial Public Class SUGrid
    Inherits SUUserControl
    Implements ISUGrid


#Region "Variaveis"

#End Region

#Region "Métodos"
    ''' <summary>
    ''' Falls back to the grid's own HelpContextID when the column has none, so a column with 0 and
    ''' a grid with 120 yields 120, while a column with 35 yields 35 whatever the grid holds.
    ''' </summary>
    Private Function zzzHelpContextID(ByVal parColumn As SUGridColumn) As Integer
        Dim LCHelp As Integer

        LCHelp = parColumn.HelpContextID

        If LCHelp = 0 Then LCHelp = Me.HelpContextID

        zzzHelpContextID = LCHelp
    End Function

    ''' <summary>
    ''' True only when every character is "#" or "0", so "###0" passes and "#,##0" stops at the
    ''' comma. An empty mask never enters the loop and also returns True.
    ''' </summary>
    Private Function zzzIntegerMask(ByVal parMask As String) As Boolean
        Dim LCPos As Integer

        For LCPos = 0 To parMask.Length - 1
            Select Case parMask(LCPos)
                Case "#"c, "0"c
                Case Else
                    zzzIntegerMask = False
                    Exit Function
            End Select
        Next

        zzzIntegerMask = True
    End Function

    ''' <summary>
    ''' Walks the visible columns in display order and only starts matching once it meets
    ''' FirstVisibleColumn, so a column counts as visible only if it lies between the first and last
    ''' shown columns. If FirstVisibleColumn is never met, the result is False.
    ''' </summary>
    Private Function zzzIsColumnVisible(ByVal parIndex As Short) As Boolean
        Dim LCActive As Boolean
        Dim LCColumn As Short
        Dim LCCount As Integer
        Dim LCPos As Integer

        'Deve iterar o VB para que a ordem das colunas visiveis seja respeitada na funcao

        LCCount = m_visibleColumns.Count

        ' The match test comes before the ElseIf, so the column equal to LastVisibleColumn is
        ' still reported as visible before the loop stops.
        For LCPos = 1 To LCCount

            LCColumn = m_visibleColumns(LCPos)

            If LCColumn = FirstVisibleColumn Then LCActive = True

            If LCActive AndAlso LCColumn = parIndex Then
                zzzIsColumnVisible = True
                Exit Function
            ElseIf LCColumn = LastVisibleColumn Then
                Exit For
            End If
        Next

        zzzIsColumnVisible = False
    End Function

    ''' <summary>
    ''' Both ends are inclusive and use grid row numbers, not buffer positions.
    ''' </summary>
    Private Function zzzIsRowVisible(ByVal parRow As Integer) As Boolean

        Return (parRow >= Me.TopRow AndAlso parRow <= Me.BottomRow)
    End Function

    ''' <summary>
    ''' Reports whether a row carries no value in any editable visible column. Text comes from
    ''' m_buffer when the row is on screen and from ColumnText otherwise, and columns are checked in
    ''' display order, stopping at the first one that holds a value.
    ''' </summary>
    Private Function zzzIsRowEmpty(ByVal parRow As Integer) As Boolean

        Dim LCRowData() As String
        Dim LCRowVisible As Boolean
        Dim LCColPos As Short
        Dim LCPos As Integer

        ' Sized to Me.Columns so that indexes 1 to Columns can be used directly; index 0 stays
        ' unused.
        ReDim LCRowData(Me.Columns)

        LCRowVisible = zzzIsRowVisible(parRow)

        For LCColPos = 1 To Me.Columns
            If LCRowVisible Then
                LCRowData(LCColPos) = m_buffer(zzzVisibleRowIndex(parRow), LCColPos)
            Else
                LCRowData(LCColPos) = ColumnText(LCColPos)
            End If
        Next

        For LCPos = 1 To m_visibleColumns.Count
            LCColPos = m_visibleColumns(LCPos)

            ' The column under edit takes part only in the cases this condition lists, while every
            ' other visible column is always checked.
            If LCColPos <> m_editedColumn OrElse LCPos = 1 OrElse (LCColPos = m_editedColumn AndAlso Not String.IsNullOrEmpty(LCRowData(LCPos))) Then
                With Me.Column(LCColPos)
                    If .Editable Then
                        ' For numeric columns where zero is not valid, a value counts only if Val
                        ' gives non-zero: "12" fills the row, but "0", blank text or "abc" (Val
                        ' gives 0) leave it empty.
                        If .DataType = SUGridColumnDataType.Numeric AndAlso Not .ZeroIsValid Then
                            If Val(Trim(LCRowData(LCColPos))) <> 0 Then
                                zzzIsRowEmpty = False
                                Exit Function
                            End If
                        Else
                            If Not String.IsNullOrWhiteSpace(LCRowData(LCColPos)) Then
                                zzzIsRowEmpty = False
                                Exit Function
                            End If
                        End If
                    End If
                End With
            End If
        Next

        zzzIsRowEmpty = True
    End Function

    ''' <summary>
    ''' Positions run from 1 to the count of visible columns, so 0 and negative values are rejected.
    ''' </summary>
    Private Function zzzIsValidVisibleColumn(ByVal parColumn As Short) As Boolean

        Return (parColumn > 0 AndAlso parColumn <= m_visibleColumns.Count)
    End Function


    ''' <summary>
    ''' The vertical scroll limit equals the row count, one step per row.
    ''' </summary>
    Private Function zzzMaximumVScroll() As Integer

        zzzMaximumVScroll = Rows
    End Function

    ''' <summary>
    ''' BeginInvoke queues the focus move, so it runs only after the current event handler has
    ''' returned. It moves among tab stops only, includes nested controls and does not wrap past the
    ''' last control.
    ''' </summary>
    Private Sub zzzSelectNextControl(ByVal forward As Boolean)

        BeginInvoke(CType(Sub() SelectNextControl(Me, forward, True, True, False), MethodInvoker))
    End Sub

    ''' <summary>
    ''' Copies one row's texts and pictures over another in both buffers, leaving the source row
    ''' unchanged. Both buffers are addressed with the same row number, so callers shifting rows
    ''' must keep them aligned.
    ''' </summary>
    Private Sub zzzMoveRowData(ByVal parDestRow As Integer, ByVal parSourceRow As Integer)
        Dim LCPos As Integer

        For LCPos = 1 To m_buffer.Columns
            m_buffer(parDestRow, LCPos) = m_buffer(parSourceRow, LCPos)
        Next

        For LCPos = 1 To m_picbuf.Columns
            m_picbuf(parDestRow, LCPos) = m_picbuf(parSourceRow, LCPos)
        Next
    End Sub

    ''' <summary>
    ''' True only for the current cell: always while the grid has focus, and without focus only when
    ''' ExitMode is Show. Any other cell gets the default False.
    ''' </summary>
    Private Function zzzMustDrawFocus(ByVal parRow As Integer, ByVal parColumn As Short) As Boolean
        If parRow = RowIndex AndAlso parColumn = ColumnIndex Then
            If m_focused Then
                zzzMustDrawFocus = True
            Else
                zzzMustDrawFocus = Me.ExitMode = SUGridSelectionExitMode.Show
            End If
        End If
    End Function

    ''' <summary>
    ''' Converts the picture size from pixels to twips and clamps it to the cell, so larger pictures
    ''' are drawn shrunk to the cell. Vertical placement is centred; horizontally, Left leaves a
    ''' 45-twip margin and Right ends 45 twips before the edge.
    ''' </summary>
    Private Sub zzzPaintPicture(ByVal parPicture As System.Drawing.Image, ByVal parXCel As Single, ByVal parYCel As Single, ByVal parWidthCel As Single, ByVal parHeightCel As Single, ByVal parAlin As SUGridAlignment)
        Dim LCLeft As Single, LCTop As Single, LCWidth As Single, LCHeight As Single

        LCHeight = Me.picGrid.ScaleY(parPicture.Height, VBRUN.ScaleModeConstants.vbPixels, VBRUN.ScaleModeConstants.vbTwips)
        LCWidth = Me.picGrid.ScaleX(parPicture.Width, VBRUN.ScaleModeConstants.vbPixels, VBRUN.ScaleModeConstants.vbTwips)

        If LCWidth > parWidthCel Then LCWidth = parWidthCel
        If LCHeight > parHeightCel Then LCHeight = parHeightCel

        ' Example: cell 1500 twips wide, picture 600 twips wide: Center gives left 450, Right
        ' gives 1500 - 45 - 600 = 855. Any other alignment value leaves left and top at 0, the
        ' cell's top-left corner.
        Select Case parAlin
            Case SUGridAlignment.Center
                LCLeft = (parWidthCel - LCWidth) / 2
                LCTop = (parHeightCel - LCHeight) / 2
            Case SUGridAlignment.Left
                LCLeft = 45
                LCTop = (parHeightCel - LCHeight) / 2
            Case SUGridAlignment.Right
                LCLeft = parWidthCel - 45 - LCWidth
                LCTop = (parHeightCel - LCHeight) / 2
        End Select

        picGrid.PaintPicture(parPicture, parXCel + LCLeft, parYCel + LCTop, LCWidth, LCHeight, 0, 0, -1, -1, VBRUN.DrawModeConstants.vbNop)
    End Sub

    ''' <summary>
    ''' Keeps m_ignoreEnter True while both handlers run, then restores the saved value rather than
    ''' False, so a nested call leaves the outer setting in place.
    ''' </summary>
    Private Sub zzzRaiseButtonClick()
        Dim LCIgnoreEnter As Boolean

        LCIgnoreEnter = m_ignoreEnter
        m_ignoreEnter = True

        Me.OnButtonClick()
        Me.OnButtonClickExt(ColumnIndex)

        m_ignoreEnter = LCIgnoreEnter
    End Sub

    ''' <summary>
    ''' The extended event with row, column and button is raised before the plain Click;
    ''' zzzRaiseDblClick uses the same order.
    ''' </summary>
    Private Sub zzzRaiseClick(ByVal Row As Integer, ByVal Col As Short, ByVal Button As Short)

        Me.OnClickExt(Row, Col, Button)
        Me.OnClick()
    End Sub

    Private Sub zzzRaiseDblClick(ByVal Row As Integer, ByVal Col As Short, ByVal Button As Short)

        Me.OnDblClickExt(Row, Col, Button)
        Me.OnDblClick()
    End Sub

    ''' <summary>
    ''' Deletes the current row through OnRowDelete and then repositions the cell. Row and column
    ''' are saved before the deletion because RowIndex may change during it. Returns False only when
    ''' the new current cell is refused by zzzSetCurrentCell.
    ''' </summary>
    Private Function zzzRaiseExcluiLinha() As Boolean
        Dim LCCol As Integer
        Dim LCRow As Integer
        Dim LCParent As ContainerControl
        Dim LCActiveControl As Control

        LCCol = ColumnIndex
        LCRow = RowIndex

        ' Any open edit is dropped first: edited row and column are cleared, focus goes to
        ' txtFocusNull and both editors are hidden, so no pending edit is validated against the
        ' deleted row.
        If m_editedRow > 0 Then
            m_editedRow = 0
            m_editedColumn = 0
            zzzVoltaCampo(Me.txtFocusNull)
            Me.mskEdit.Visible = False
            Me.cmbEdit.Visible = False
        Else
            zzzVoltaCampo(Me.txtFocusNull)
        End If

        ' Marks the buffer for a full reload and discards any kept value before the row
        ' disappears.
        m_refreshData = True
        m_keepValue = False

        OnRowDelete(RowIndex)

        If Rows = 0 Then
            zzzRaiseExcluiLinha = True
        Else
            ' After deleting the last row the old position is past the end, so the target becomes
            ' the new last row. For example, deleting row 5 of 5 leaves 4 rows and targets row 4.
            ' A sole remaining empty row is entered at column 1.
            If LCRow > Rows OrElse (LCRow = 1 AndAlso Rows = 1) Then
                LCRow = Rows

                If Rows = 1 AndAlso zzzIsRowEmpty(1) Then LCCol = 1
            End If

            ' Only when the grid itself is the real active control is the current cell moved, with
            ' validation and editing. Otherwise the current row is simply set to TopRow if the
            ' current cell is off screen.
            LCParent = TryCast(Me.Parent, ContainerControl)

            If LCParent Is Nothing Then
                LCActiveControl = Nothing
            Else
                LCActiveControl = ControlsUtil.RealActiveControl(LCParent)
            End If

            If LCActiveControl Is Me Then
                If Not zzzSetCurrentCell(LCRow, LCCol) Then
                    zzzRaiseExcluiLinha = False
                    Exit Function
                End If
            Else
                If Not CurCellVisible Then
                    Me.Row = Me.TopRow
                End If
            End If

            zzzRaiseExcluiLinha = True
        End If

    End Function

    ''' <summary>
    ''' Raises OnCellAttributes with the column's real object, so the handler can change its
    ''' properties for one cell. The changed state is cloned as the result, and the saved copy is
    ''' written back so the changes never outlast this cell.
    ''' </summary>
    Private Function zzzRaiseGetCellAttributes(ByVal parRow As Integer, ByVal parColumn As Short) As SUGridColumn
        Dim LCColumn As SUGridColumn
        Dim LCOldColumn As SUGridColumn

        LCColumn = Me.Column(parColumn)
        LCOldColumn = LCColumn.Clone

        ' m_executingEvent tells other code that an event handler is running; it returns to eNone
        ' once the handler has finished.
        m_executingEvent = EventType.eOther
        OnCellAttributes(parRow, parColumn)
        m_executingEvent = EventType.eNone

        zzzRaiseGetCellAttributes = LCColumn.Clone

        LCColumn.CopyFrom(LCOldColumn)
    End Function

    ''' <summary>
    ''' Reloads the grid from RecordSource. Blank text clears the grid. Otherwise a new read-only
    ''' snapshot is opened from m_database, editing is turned off and the rows are built from it.
    ''' With no database nothing is reloaded.
    ''' </summary>
    Private Sub zzzRebind()
        Dim LCRecordset As DAORecordset

        m_closeRecordset = True

        If String.IsNullOrWhiteSpace(RecordSource) Then
            m_recordset = Nothing
            Me.Clear()
        Else
            If m_database IsNot Nothing Then
                ' Closing the previous recordset may throw, for example when none is open, and
                ' that error is swallowed so the reopen still happens.
                Try
                    m_recordset.Close()
                Catch
                    'Do nothing.
                End Try

                LCRecordset = m_database.OpenRecordset(RecordSource, DAOEnums.RecordsetTypeEnum.dbOpenSnapshot, Nothing, Nothing)
                Editable = False
                zzzBuildRecordset(LCRecordset)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does nothing while Draw is False. After the redraw, m_topRow is cleared directly and
    ''' BottomRow through its property, and then the saved top row is assigned back through TopRow.
    ''' </summary>
    Private Sub zzzRefresh()
        Dim LCTopRow As Integer

        If Draw Then
            LCTopRow = TopRow

            zzzDraw()

            'Recupera top e bottom rows

            m_topRow = 0
            BottomRow = 0

            TopRow = LCTopRow
        End If
    End Sub

    ''' <summary>
    ''' Fills one buffer row from the recordset; a negative parColumn means every column. The
    ''' recordset is first moved to the record bookmarked for the row, and rows past Rows get empty
    ''' text in bound columns.
    ''' </summary>
    Private Sub zzzRefreshBound(ByVal parRow As Integer, ByVal parColumn As Short)
        Dim LCLinha As Integer
        Dim LCRow As Short
        Dim LCEndCol As Short, LCInitCol As Short

        LCLinha = zzzVisibleRowIndex(parRow)
        ' Moves back to the first record when the recordset sits at EOF or BOF, before any
        ' bookmark is applied.
        If m_recordset.EOF OrElse m_recordset.BOF Then
            m_recordset.MoveFirst()
        End If
        If parRow <= Rows Then
            zzzSetBookMark(parRow)
        End If

        'Carrega as colunas ligadas a Tabela

        If parColumn < 0 Then
            LCInitCol = 1
            LCEndCol = Me.Columns
        Else
            LCInitCol = parColumn
            LCEndCol = parColumn
        End If

        ' Despite its name, LCRow counts columns here. Bound columns are loaded first, unbound
        ' ones next and calculated ones last, so calculations see the other values of the row
        ' already in the buffer.
        For LCRow = LCInitCol To LCEndCol
            With Me.Column(LCRow)
                If .ColumnType = SUGridColumnType.Bound Then
                    Dim LCText As String
                    LCText = String.Empty
                    If parRow <= Rows Then
                        With m_recordset.Fields(.Field)
                            ' A Null field leaves empty text. A column with a mask gets the value
                            ' formatted through zzzFormatColumn, and other values are converted to
                            ' text as they are.
                            If Not VB6VariantMethods.IsNull6(.Value) Then
                                If Not String.IsNullOrWhiteSpace(Column(LCRow).Mask) Then
                                    LCText = zzzFormatColumn(CStr(.Value), LCRow)
                                Else
                                    LCText = CType(.Value, String)
                                End If
                            End If
                        End With
                    End If
                    m_buffer(LCLinha, LCRow) = LCText
                End If
            End With
        Next

        'Carrega dados de colunas sem fonte associada

        For LCRow = LCInitCol To LCEndCol
            With Me.Column(LCRow)
                If .ColumnType = SUGridColumnType.Unbound Then
                    zzzFetchData(parRow, LCRow)
                End If
            End With
        Next

        'Carrega dados das colunas calculadas.
        For LCRow = LCInitCol To LCEndCol
            With Me.Column(LCRow)
                If .ColumnType = SUGridColumnType.Calculated Then
                    zzzFetchData(parRow, LCRow)
                End If
            End With
        Next

        'Acerta registro selecionado.
        If Me.RowIndex > 0 Then
            zzzSetBookMark(Me.RowIndex)
        End If
    End Sub

    ''' <summary>
    ''' parRow 0 reloads every buffer row from TopRow and clears m_refreshData; any other value
    ''' reloads just that row. For example, TopRow 11 with a 10-row buffer reloads rows 11 to 20.
    ''' </summary>
    Private Sub zzzRefreshDataBuffer(ByVal parRow As Integer)
        Dim LCIsCalculated() As Boolean
        Dim LCHasCalculated As Boolean
        Dim LCPos As Integer
        Dim LCRefreshCol As Short
        Dim LCRow As Integer
        Dim LCRowBot As Integer
        Dim LCRowTop As Integer

        If parRow = 0 Then
            LCRowTop = Me.TopRow
            LCRowBot = Me.TopRow + m_buffer.Rows - 1
            m_refreshData = False
        Else
            LCRowTop = parRow
            LCRowBot = parRow
        End If

        ' With an empty buffer the bottom row is TopRow - 1, so nothing is loaded.
        If LCRowTop <= LCRowBot Then
            ReDim LCIsCalculated(m_buffer.Columns)

            ' Flags calculated columns once, so every row can fetch its plain columns before its
            ' calculated ones.
            For LCPos = 1 To m_buffer.Columns
                LCIsCalculated(LCPos) = (Column(LCPos).ColumnType = SUGridColumnType.Calculated)

                If LCIsCalculated(LCPos) Then LCHasCalculated = True
            Next

            For LCRow = LCRowTop To LCRowBot
                ' In DataMode None each cell is fetched through zzzFetchData; in any other mode
                ' the row comes from the recordset through zzzRefreshBound.
                If DataMode = SUGridDataMode.None Then
                    For LCRefreshCol = 1 To m_buffer.Columns
                        If Not LCIsCalculated(LCRefreshCol) Then
                            zzzFetchData(LCRow, LCRefreshCol)
                        End If
                    Next

                    If LCHasCalculated Then
                        For LCRefreshCol = 1 To m_buffer.Columns
                            If LCIsCalculated(LCRefreshCol) Then
                                zzzFetchData(LCRow, CShort(LCRefreshCol))
                            End If
                        Next
                    End If
                Else
                    zzzRefreshBound(LCRow, -1)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Refills the visible edit box from the buffer only when it is empty, so text already typed is
    ''' never overwritten.
    ''' </summary>
    Private Sub zzzRefreshEdit()

        If (Me.RowIndex > 0) AndAlso (Me.ColumnIndex > 0) AndAlso Me.mskEdit.Visible AndAlso String.IsNullOrEmpty(Me.mskEdit.Text) Then
            Me.mskEdit.Text = m_buffer(zzzVisibleRowIndex(Me.RowIndex), Me.ColumnIndex)
        End If
    End Sub

    ''' <summary>
    ''' Removes the mask's literal characters from the text, including every occurrence of each. If
    ''' the mask has "&amp;" or "-", all mask characters are removed. Otherwise "/", ":", ".", ",", "#"
    ''' and "0" are kept (an hour keeps its ":", as a date its "/"). For example, mask "(###)" turns "(123)" into "123".
    ''' </summary>
    Private Function zzzRemoveFormat(ByVal parText As String, ByVal parMask As String) As String
        Dim LCChar As String
        Dim LCPos As Integer
        Dim LCTemFormat As Boolean

        ' LCChar starts as one space so the Mid$ statement can overwrite its single character on
        ' each pass. An empty mask returns the text unchanged.
        LCChar = " "

        If InStr(parMask, "&") > 0 Then
            LCTemFormat = True
        End If

        If InStr(parMask, "-") > 0 Then
            LCTemFormat = True
        End If

        For LCPos = 1 To Len6(parMask)
            Mid$(LCChar, 1, 1) = Mid$(parMask, LCPos, 1)

            If LCTemFormat OrElse InStr("/:.,#0", LCChar) = 0 Then
                If InStr(parText, LCChar) > 0 Then
                    parText = Replace(parText, Mid$(parMask, LCPos, 1), "")
                End If
            End If
        Next

        Return parText
    End Function

    ''' <summary>
    ''' Zero means the current row. Only rows inside TopRow to BottomRow are reloaded and redrawn,
    ''' since the buffer holds only on-screen rows.
    ''' </summary>
    Private Sub zzzRefreshRow(ByVal parRow As Integer)

        If parRow = 0 Then parRow = Me.RowIndex

        If parRow >= Me.TopRow AndAlso parRow <= Me.BottomRow Then
            zzzRefreshDataBuffer(parRow)
            zzzDrawRow(parRow)
        End If
    End Sub

    ''' <summary>
    ''' Clears every piece of drag state together, so no stale row or column survives a finished or
    ''' aborted drag.
    ''' </summary>
    Private Sub zzzResetDrag()

        m_drag = False
        m_dragRow = 0
        m_dragColumn = 0
    End Sub

    ''' <summary>
    ''' Sets all five scrollbar values to 1, setting m_dontScroll to True again before each
    ''' assignment. The flag is not cleared here afterwards.
    ''' </summary>
    Private Sub zzzResetVScrollValues()

        Me.m_dontScroll = True
        Me.scrVertical.Maximum = 1

        Me.m_dontScroll = True
        Me.scrVertical.Minimum = 1

        Me.m_dontScroll = True
        Me.scrVertical.SmallChange = 1

        Me.m_dontScroll = True
        Me.scrVertical.LargeChange = 1

        Me.m_dontScroll = True
        Me.scrVertical.Value = 1
    End Sub

    ''' <summary>
    ''' Sizes the multi-line edit box to its line count, capped at the larger of the lines from the
    ''' current row up or down. It starts at the current row if it fits below, otherwise it ends at
    ''' the last visible row.
    ''' </summary>
    Private Sub zzzResizeEditBox()
        Dim LCColLeft As Single
        Dim LCColWidth As Single
        Dim LCLinesAbove As Integer
        Dim LCLinesBelow As Integer
        Dim LCLinesOnGrid As Short
        Dim LCTop As Single

        LCColLeft = Me.Column(ColumnIndex).Left
        LCTop = mskEdit.Top
        LCColWidth = Me.CellRectWidth

        ' Both counts include the current row. Example: 10 visible rows with the current row at
        ' position 8 gives 8 above and 3 below.
        LCLinesAbove = zzzVisibleRowIndex(RowIndex)
        LCLinesBelow = m_visibleRows - LCLinesAbove + 1

        LCLinesOnGrid = mskEdit.LineCount

        ' With the numbers above, 12 lines exceed both counts and are cut to 8, placed from
        ' m_rowTop(3). 5 lines do not fit below but fit above, so the box starts at m_rowTop(10 -
        ' 5 + 1 = 6). If neither branch applies, the box keeps its current top.
        If LCLinesOnGrid > LCLinesAbove AndAlso LCLinesOnGrid > LCLinesBelow Then
            If LCLinesAbove > LCLinesBelow Then
                LCLinesOnGrid = LCLinesAbove
            Else
                LCLinesOnGrid = LCLinesBelow
            End If
        End If

        If LCLinesOnGrid <= LCLinesBelow Then
            LCTop = m_rowTop(zzzVisibleRowIndex(RowIndex))
        ElseIf LCLinesOnGrid <= LCLinesAbove Then
            LCTop = m_rowTop(m_visibleRows - LCLinesOnGrid + 1)
        End If

        mskEdit.Move(LCColLeft, LCTop, LCColWidth, m_lineHeight * LCLinesOnGrid)
    End Sub

    ''' <summary>
    ''' m_rowTop holds the top of each visible row in ascending order. A point above the first top
    ''' yields 0, one exactly on a top belongs to that row, and one past the last top yields the
    ''' last row. With tops 0, 240 and 480, y = 300 gives row 2 and y = 500 gives row 3.
    ''' </summary>
    Private Function zzzRowOnPoint(ByVal parY As Single) As Integer
        Dim LCPos As Integer

        For LCPos = 1 To m_rowTop.Count
            If parY < m_rowTop(LCPos) Then
                zzzRowOnPoint = LCPos - 1
                Exit For
            ElseIf parY = m_rowTop(LCPos) Then
                zzzRowOnPoint = LCPos
                Exit For
            End If
        Next

        If parY > m_rowTop(m_rowTop.Count) Then
            zzzRowOnPoint = m_rowTop.Count
        End If
    End Function

    ''' <summary>
    ''' m_bookmarks is indexed by grid row and must hold an entry for parPos.
    ''' </summary>
    Private Sub zzzSetBookMark(ByVal parPos As Integer)

        m_recordset.Bookmark = m_bookmarks(parPos)
    End Sub

    ''' <summary>
    ''' Moves the current cell, returning True when the move is made or when there are no rows.
    ''' Returns False when the target column is hidden or the open editor fails validation. When a
    ''' required column of the row being left is invalid, the cell goes there instead and the result
    ''' is still True.
    ''' </summary>
    Private Function zzzSetCurrentCell(ByVal parRow As Integer, ByVal parColumn As Short) As Boolean
        Dim LCCancel As Boolean
        Dim LCColArrow As Short
        Dim LCLeaving As Boolean
        Dim LCNewColumn As Boolean
        Dim LCNewRow As Boolean
        Dim LCOldColumn As Short
        Dim LCOldRow As Integer
        Dim LCPos As Integer
        Dim LCTopToSet As Integer
        Dim LCValue As Boolean
        Dim LCVColOldIndex As Short    'visible column index
        Dim LCWillColumn As Short
        Dim LCWillRow As Integer


        LCNewRow = False : LCNewColumn = False

        If Rows = 0 Then
            zzzSetCurrentCell = True
            Exit Function
        End If

        ' Reduces the column jump to a direction of -1, 0 or 1. Moving from column 2 to column 7
        ' gives 5, clamped to 1.
        LCColArrow = parColumn - ColumnIndex

        If LCColArrow < -1 Then
            LCColArrow = -1
        ElseIf LCColArrow > 1 Then
            LCColArrow = 1
        End If

        ' Repeats until the target is settled: each pass may be redirected by OnCellWillChange or
        ' moved to another editable column, and every new target goes through the checks again.
        Do
            If Editable Then
                If m_editedRow = 0 OrElse m_editedColumn = 0 Then
                    If mskEdit.Visible OrElse cmbEdit.Visible Then
                        mskEdit.Visible = False
                        cmbEdit.Visible = False
                    End If
                End If
            End If

            ' Already on the target with an editor shown, so there is nothing to do.
            If parRow = RowIndex AndAlso parColumn = ColumnIndex Then
                If mskEdit.Visible OrElse cmbEdit.Visible Then
                    zzzSetCurrentCell = True
                    Exit Function
                End If
            End If

            If parRow <> RowIndex OrElse parColumn <> ColumnIndex Then
                LCWillRow = parRow
                LCWillColumn = parColumn
                LCLeaving = False
                LCCancel = False

                ' The code then reacts to the cancel flag or to a changed target: a cancel keeps
                ' the current cell, and a redirect to an editable place restarts the loop with the
                ' new target.
                OnCellWillChange(LCWillRow, LCWillColumn, LCLeaving, LCCancel)

                If LCCancel Then
                    parRow = RowIndex
                    parColumn = ColumnIndex
                ElseIf LCWillRow <> parRow OrElse LCWillColumn <> parColumn Then
                    parRow = LCWillRow
                    parColumn = LCWillColumn

                    If Not Editable Then Continue Do

                    If Column(parColumn).Editable Then Continue Do

                    ' A redirect onto a non-editable column in an editable grid is treated as
                    ' leaving that cell forward.
                    LCLeaving = True
                    LCColArrow = 1
                End If

                If LCLeaving Then
                    m_keepValue = False
                    If LCColArrow = 0 Then LCColArrow = 1
                    ' When zzzGetNextCell returns 0 it has placed a new target in parRow and
                    ' parColumn and the loop checks it; otherwise the cell stays where it is.
                    If zzzGetNextCell(CShort(LCColArrow), parRow, parColumn) = 0 Then Continue Do

                    parRow = RowIndex
                    parColumn = ColumnIndex
                End If
            End If

            ' A zero row or column ends the search; the zero-row case later clears the current
            ' cell.
            If parColumn <= 0 OrElse parRow <= 0 Then Exit Do

            ' A hidden column is refused outright, with no state changed.
            If Not Me.Column(parColumn).Visible Then
                zzzSetCurrentCell = False
                Exit Function
            End If

            If Not Editable Then Exit Do

            If Column(parColumn).Editable Then Exit Do

            ' A non-editable target falls back to the column under edit, or else to the first
            ' editable column in display order. If no editable column exists the loop ends on the
            ' original target.
            If m_editedColumn > 0 Then
                parColumn = m_editedColumn
            Else
                For LCPos = 1 To m_visibleColumns.Count
                    If zzzVisibleColumn(LCPos).Editable Then
                        parColumn = m_visibleColumns(LCPos)
                        Exit For
                    End If
                Next
            End If

            If Not Column(parColumn).Editable Then Exit Do
        Loop

        If parColumn > 0 Then LCVColOldIndex = zzzVisibleColumnIndex(parColumn)

        LCValue = False

        If parRow <> RowIndex Then LCNewRow = True

        If Editable Then
            ' Moving left within the same row is passed to the validation as its second argument.
            If parRow = RowIndex AndAlso parColumn < ColumnIndex Then LCValue = True

            ' Moving up off an empty last row with RemoveEmptyRowOnExit deletes that row, as long
            ' as it is not the only one. Row is then set to the old number clamped to the new
            ' count. For example, leaving row 6 of 6 for row 3 deletes it and sets Row to 5.
            If RowIndex = Rows AndAlso RowIndex > parRow AndAlso RemoveEmptyRowOnExit AndAlso zzzIsRowEmpty(m_editedRow) Then
                LCOldRow = RowIndex

                If Rows > 1 Then OnRowDelete(RowIndex)

                If LCOldRow > Rows Then LCOldRow = Rows

                Row = LCOldRow
            Else
                ' A failed mask edit reopens the editor, and a failed combo gets focus back.
                ' Either way the move is refused and the cell stays.
                If mskEdit.Visible Then
                    m_validated = zzzValidateCurrentCell(False, LCValue, True)

                    If Not m_validated Then
                        zzzEdit()
                        zzzSetCurrentCell = False
                        Exit Function
                    End If
                ElseIf cmbEdit.Visible Then
                    m_validated = zzzValidateCurrentCell(False, LCValue, False)

                    If Not m_validated Then
                        zzzVoltaCampo(cmbEdit)
                        zzzSetCurrentCell = False
                        Exit Function
                    End If
                End If

                m_validated = False

                ' When the row changes, the required columns of the row being left are checked,
                ' apart from the current column. The first invalid one receives the cell through a
                ' recursive call.
                If RowIndex > 0 AndAlso RowIndex <= Rows AndAlso RowIndex <> parRow Then
                    Dim LCColInvalid As Short

                    LCColInvalid = zzzValidateColumns(RowIndex, ColumnIndex, True)

                    If LCColInvalid > 0 Then
                        zzzSetCurrentCell(RowIndex, LCColInvalid)

                        zzzSetCurrentCell = True
                        Exit Function
                    End If
                End If
            End If
        End If

        ' Row 0 deselects: editors are hidden, the old row is redrawn without focus and the grid
        ' scrolls back to its left edge. m_dontScroll is set around the scrollbar change.
        If parRow = 0 Then
            LCOldRow = RowIndex

            Me.Row = 0
            Me.Col = 0

            m_editedRow = 0
            m_editedColumn = 0
            mskEdit.Visible = False
            cmbEdit.Visible = False
            zzzDrawRow(LCOldRow)
            Me.picGrid.Left = 0
            Me.m_dontScroll = True
            Me.scrHorizontal.Value = Me.scrHorizontal.Min
            Me.m_dontScroll = False
        Else
            If parRow <> RowIndex OrElse LCNewRow Then

                LCOldRow = RowIndex

                If TopRow = 0 Then TopRow = 1

                Me.Row = parRow

                ' A target below the view is shown at the bottom and one above it at the top. For
                ' example, with 10 visible rows, going from row 10 to row 15 sets the top to 6.
                ' With the scrollbar shown, its value moves instead, capped at its Maximum.
                If parRow > BottomRow OrElse (parRow < TopRow AndAlso parRow <= Rows) Then
                    If parRow - LCOldRow > 0 Then
                        LCTopToSet = parRow - m_visibleRows + 1

                        If LCTopToSet < 1 Then LCTopToSet = 1
                    Else
                        LCTopToSet = parRow
                    End If

                    If Not scrVertical.Visible Then
                        TopRow = LCTopToSet
                    Else
                        If scrVertical.Maximum < parRow Then

                            scrVertical.Value = scrVertical.Maximum
                        Else
                            scrVertical.Value = LCTopToSet
                        End If
                    End If
                Else
                    ' The target is already on screen, so only the old row needs redrawing to
                    ' remove its focus.
                    If zzzIsRowVisible(LCOldRow) Then
                        zzzDrawRow(LCOldRow)
                    End If
                End If

                zzzDrawRow(RowIndex)

                ' In linked mode the recordset follows the new current row.
                If LCOldRow <> parRow AndAlso Me.DataMode = SUGridDataMode.Linked Then
                    zzzSetBookMark(parRow)
                End If
            End If

            ReferenceRow = RowIndex

            If parColumn = 0 Then
                Me.Col = 0
                m_editedColumn = 0
            ElseIf parColumn <> ColumnIndex Then
                ' A column with its own help context replaces the grid's; a column with none
                ' leaves the grid's value unchanged.
                If ColumnHelpContextID(parColumn) > 0 Then HelpContextID = ColumnHelpContextID(parColumn)

                LCOldColumn = ColumnIndex
                Me.Col = parColumn

                If m_horzScrollBarVisible Then
                    With Me.Column(parColumn)
                        ' LCVColOldIndex holds the target column's visible index. When that column
                        ' is between the first and last shown columns and its right edge fits in
                        ' the container, m_dontScroll is set before the scrollbar value is
                        ' assigned.
                        If LCVColOldIndex >= FirstVisibleColumn AndAlso LCVColOldIndex <= LastVisibleColumn AndAlso .Left + .VirtualWidth + picGrid.Left < fraContainer.Width Then
                            m_dontScroll = True
                        End If
                    End With

                    scrHorizontal.Value = LCVColOldIndex
                    m_dontScroll = False
                End If

                If LCOldColumn > 0 Then zzzDrawCell(RowIndex, LCOldColumn)
                If RowIndex > 0 AndAlso ColumnIndex > 0 Then zzzDrawCell(RowIndex, ColumnIndex)

                LCNewColumn = True
            End If
        End If

        ' The events are raised only after all state and drawing are updated, in the order row,
        ' column, cell.
        If LCNewRow Then OnRowChange()
        If LCNewColumn Then OnColumnChange()
        If LCNewRow OrElse LCNewColumn Then OnCellChange()

        ' With focus the cell enters edit mode; without it, the view scrolls so the current cell
        ' shows, keeping the last page full. For example, 50 rows, 10 visible and current row 45
        ' give a top of 41.
        If m_focused Then
            zzzEdit()
        Else
            If Not CurCellVisible Then
                If RowIndex + m_visibleRows > Rows AndAlso Rows - m_visibleRows + 1 > 0 Then
                    TopRow = Rows - m_visibleRows + 1
                Else
                    TopRow = RowIndex
                End If
            End If
        End If

        zzzSetCurrentCell = True
    End Function

    ''' <summary>
    ''' Asks zzzGetNextCell for the neighbouring cell in the given direction and moves there only
    ''' when it returns 0. Its code is returned unchanged.
    ''' </summary>
    Private Function zzzSetNextColumn(ByVal parDirection As Short) As Short
        Dim LCColPos As Integer
        Dim LCRowPos As Integer
        Dim LCValid As Short

        LCColPos = ColumnIndex
        LCRowPos = RowIndex

        LCValid = zzzGetNextCell(parDirection, LCRowPos, LCColPos)

        If LCValid = 0 Then zzzSetCurrentCell(LCRowPos, LCColPos)

        zzzSetNextColumn = LCValid
    End Function

    ''' <summary>
    ''' Places the vertical scrollbar from the container's top down to 30 twips above the bottom.
    ''' When the horizontal bar is shown, or set to Aways, and reaches past the vertical bar's left
    ''' edge, the vertical bar is shortened by its height and the horizontal bar narrowed by the
    ''' vertical width, with the corner drawn.
    ''' </summary>
    Private Sub zzzSetVScroll()

        With scrVertical
            .Top = ControlsUtil.ToPixel(fraContainer.Top)
            .Height = ControlsUtil.ToPixel(Me.HeightTwips - ControlsUtil.ToTwips(.Top) - 30)

            If (m_horzScrollBarVisible Or Me.HorzScrollBar = SUGridScrollBar.Aways) And scrHorizontal.Width > ControlsUtil.ToTwips(.Left) Then   'TrueDBGrid
                .Height = ControlsUtil.ToPixel(Me.HeightTwips - ControlsUtil.ToTwips(.Top) - 30 - Me.scrHorizontal.Height)
                Me.scrHorizontal.Width -= ControlsUtil.ToTwips(.Width)
                zzzDrawScrollCorner()
            End If

            ' Left is set after the overlap test, so the test uses the previous position. The bar
            ' ends 15 twips inside the right edge.
            .Left = ControlsUtil.ToPixel(WidthTwips - ControlsUtil.ToTwips(.Width) - 15)
        End With
    End Sub

    ''' <summary>
    ''' Turns the tooltip on or off as a whole, not for a single cell.
    ''' </summary>
    Private Sub zzzShowToolTip(ByVal parShow As Boolean)

        Me.ToolTip1.Active = parShow
    End Sub

    ''' <summary>
    ''' Both focus-catching boxes take the same tab-stop setting, so Tab and Shift+Tab reach the
    ''' grid or skip it together.
    ''' </summary>
    Private Sub zzzTabStop(ByVal parTabStop As Boolean)

        Me.txtFocusTab.TabStop = parTabStop
        Me.txtFocusShiftTab.TabStop = parTabStop
    End Sub

    ''' <summary>
    ''' Columns with a negative ColumnType get one inferred: a Field makes them Bound, otherwise an
    ''' Expression makes them Calculated, otherwise Unbound. Types already set are kept.
    ''' </summary>
    Private Sub zzzUpdateColumnType(ByVal parLayout As Short)
        Dim LCPos As Integer

        With m_layouts(parLayout)
            For LCPos = 1 To .ColumnCount
                With .Columns(LCPos)
                    If .ColumnType < 0 Then
                        If Not String.IsNullOrWhiteSpace(.Field) Then
                            .ColumnType = SUGridColumnType.Bound
                        ElseIf Not String.IsNullOrWhiteSpace(.Expression) Then
                            .ColumnType = SUGridColumnType.Calculated
                        Else
                            .ColumnType = SUGridColumnType.Unbound
                        End If
                    End If
                End With
            Next
        End With
    End Sub

    ''' <summary>
    ''' Control-array dispatch applies only when the global setting is on and this grid has an Index
    ''' of 0 or more.
    ''' </summary>
    Private Function zzzUseDispatcher() As Boolean
        Return VB6Config.RaiseControlArrayEvents AndAlso Me.Index >= 0
    End Function

    ''' <summary>
    ''' Validates in up to three stages chosen by parValidation: required content, the validation
    ''' list, then the OnCellValidate event. It returns False at the first failure, keeping
    ''' m_keepValue True when the event rejects, and clears m_keepValue on success.
    ''' </summary>
    Private Function zzzValidateCell(ByVal parRow As Integer, ByVal parColumn As Short, ByVal parText As String, Optional ByVal parShowMessage As Boolean = True, Optional ByVal parValidation As SUGrid.ValidationType = SUGrid.ValidationType.eComplete) As Boolean
        Dim LCOldIgnoreEnter As Boolean
        Dim LCLoop As Integer
        Dim LCColumn As SUGridColumn
        Dim LCShowMsg As Boolean

        If parValidation = SUGrid.ValidationType.eComplete OrElse parValidation = SUGrid.ValidationType.eFilledField OrElse parValidation = SUGrid.ValidationType.eFilledFieldOnly Then
            LCColumn = Me.Column(parColumn)

            ' Blank text fails a required column. For numeric columns where zero is invalid, "0"
            ' and "abc" also fail, since Val gives 0 and "abc" is not numeric, while "5" passes.
            If LCColumn.Required Then
                If Len6(Trim(parText)) = 0 Then LCShowMsg = True

                If LCColumn.DataType = SUGridColumnDataType.Numeric Then
                    If Not LCColumn.ZeroIsValid Then
                        If Val(parText) = 0 Then
                            If IsNumeric6(parText) Then
                                If CDbl(parText) = 0 Then LCShowMsg = True
                            Else
                                LCShowMsg = True
                            End If
                        End If
                    Else
                        If Len6(Trim(parText)) = 0 Then LCShowMsg = True
                    End If
                End If

                If LCShowMsg Then
                    ' While editing the last row, the handler may be consulted; its answer only
                    ' sets m_keepValue, and the failure is still reported below.
                    If m_editedRow = Rows AndAlso ColumnIndex <> m_clickColumn AndAlso Me.Editable AndAlso ColumnIndex > 0 Then
                        If parShowMessage AndAlso ColumnLeaveIfEmpty(m_editedColumn) AndAlso ColumnValidateWithClick(parColumn) Then

                            LCShowMsg = False

                            OnCellValidate(parRow, parColumn, parText, LCShowMsg)

                            If LCShowMsg Then
                                m_keepValue = True
                            End If
                        End If
                    End If

                    If parShowMessage Then
                        ' m_ignoreEnter stays raised while the message box is open and is then
                        ' restored.
                        LCOldIgnoreEnter = m_ignoreEnter
                        m_ignoreEnter = True

                        MsgBox6("Esta coluna tem conteúdo obrigatório.", MsgBoxStyle.Exclamation, "Mensagem de advertência")

                        m_ignoreEnter = LCOldIgnoreEnter
                    End If
                    zzzValidateCell = False
                    LCColumn = Nothing
                    Exit Function
                Else
                    ' A filled required cell escalates FilledField to a full validation, while
                    ' FilledFieldOnly stops after this check.
                    If parValidation = SUGrid.ValidationType.eFilledField Then parValidation = SUGrid.ValidationType.eComplete
                End If
            Else
                ' A column that is not required always continues to the list and event stages,
                ' even under FilledFieldOnly.
                parValidation = SUGrid.ValidationType.eComplete
            End If
            LCColumn = Nothing
        End If

        If parValidation = SUGrid.ValidationType.eComplete OrElse parValidation = SUGrid.ValidationType.eAutoValidate Then
            LCColumn = Me.Column(parColumn)

            If LCColumn.VListCount > 0 AndAlso LCColumn.VListValidate Then
                LCShowMsg = True

                ' The list is searched from its last entry to its first. The = comparison follows
                ' Option Compare Text, so a value typed in different case still matches.
                For LCLoop = LCColumn.VListCount To 1 Step -1
                    If parText = LCColumn.VListData(LCLoop) Then
                        LCShowMsg = False
                        Exit For
                    End If
                Next

                If LCShowMsg Then
                    If parShowMessage Then
                        MsgBox6("Valor não consta na lista de validação.", MsgBoxStyle.Exclamation, "Mensagem informativa")
                    End If
                    zzzValidateCell = False
                    LCColumn = Nothing
                    Exit Function
                End If
            End If
            LCColumn = Nothing
        End If

        If parValidation = SUGrid.ValidationType.eComplete OrElse parValidation = SUGrid.ValidationType.eValidateCell Then
            LCShowMsg = False

            ' The handler rejects the value by setting the flag to True.
            OnCellValidate(parRow, parColumn, parText, LCShowMsg)

            If LCShowMsg Then
                m_keepValue = True
                zzzValidateCell = False
                Exit Function
            End If
        End If

        m_keepValue = False

        zzzValidateCell = True
    End Function

    ''' <summary>
    ''' Returns the first invalid required column of a row, or 0. ReferenceRow points at parRow
    ''' while the column texts are read and is restored on every exit. A row where no required
    ''' editable column is filled is treated as untouched and returns 0.
    ''' </summary>
    Private Function zzzValidateColumns(ByVal parRow As Integer, ByVal parExceptCol As Short, ByVal parShowMessage As Boolean) As Short
        Dim LCColPos As Short
        Dim LCHasRequired As Boolean
        Dim LCInvalidColumn As Short
        Dim LCOldReferenceRow As Integer
        Dim LCPos As Integer

        LCOldReferenceRow = ReferenceRow
        ReferenceRow = parRow

        If Not Me.Editable OrElse parRow = 0 Then
            ReferenceRow = LCOldReferenceRow
            zzzValidateColumns = 0
            Exit Function
        End If

        ' This first pass only looks for any filled required column, validating without messages.
        For LCPos = 1 To m_visibleColumns.Count
            LCColPos = m_visibleColumns(LCPos)

            If Column(LCColPos).Editable AndAlso Column(LCColPos).Required AndAlso zzzValidateCell(parRow, LCColPos, ColumnText(LCColPos), False, SUGrid.ValidationType.eFilledFieldOnly) Then
                LCHasRequired = True
                Exit For
            End If
        Next

        If Not LCHasRequired Then
            ReferenceRow = LCOldReferenceRow
            zzzValidateColumns = 0
            Exit Function
        End If

        ' This second pass checks each required editable column except parExceptCol in display
        ' order; a filled cell also gets the list and event checks through FilledField.
        For LCPos = 1 To m_visibleColumns.Count
            LCColPos = m_visibleColumns(LCPos)
            With Me.Column(LCColPos)
                If LCColPos <> parExceptCol AndAlso .Editable AndAlso .Required Then
                    If Not zzzValidateCell(parRow, LCColPos, ColumnText(LCColPos), parShowMessage, SUGrid.ValidationType.eFilledField) Then
                        LCInvalidColumn = LCColPos
                        Exit For
                    End If
                End If
            End With
        Next

        ReferenceRow = LCOldReferenceRow
        zzzValidateColumns = LCInvalidColumn
    End Function

#End Region

End Class
