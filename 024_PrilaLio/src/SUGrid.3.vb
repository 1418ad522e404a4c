' Exposes the grid's public properties by wrapping per-column settings and routing changes to the
' right redraw routine. Most indexed Column* properties read or write a field of the SUGridColumn
' that Column(Index) takes from ActiveLayout. Setters that change appearance call zzzDrawBody,
' zzzDrawHeaders or zzzDraw; setters that change structure or ordering call zzzRefresh or
' Refresh(0). DataSource and DataBase move the grid into Linked mode, after which ColumnText reads
' bound rows through m_recordset and m_bookmarks. Many obsolete aliases forward to current
' properties, so both names share one backing value.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports VBLibrary

Partial Public Class SUGrid
    Inherits SUUserControl
    Implements ISUGrid

#Region "ISUGrid Members"

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <Obsolete>
    Public Property Configurable As Boolean
        Get
            ' Always reports False, and the setter discards its value, so the property only keeps
            ' older callers compiling.
            Return False
        End Get
        Set(value As Boolean)
        End Set
    End Property

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public WriteOnly Property DataBase As DAODatabase
        Set(value As DAODatabase)
            ' Assigning a database forces Linked mode first, so the DataMode side effects run
            ' before the database is stored.
            If DataMode <> SUGridDataMode.Linked Then
                DataMode = SUGridDataMode.Linked
            End If

            m_database = value
        End Set
    End Property

    <DefaultValue(SUGridDataMode.None)>
    Public Property DataMode As SUGridDataMode Implements ISUGrid.DataMode
        Get
            Return m_dataMode
        End Get
        Set(value As SUGridDataMode)
            ' Only the None mode turns on UserLayout; switching to other modes leaves UserLayout
            ' as it was.
            m_dataMode = value
            If m_dataMode = SUGridDataMode.None Then UserLayout = True
        End Set
    End Property

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public WriteOnly Property DataSource As Object
        Set(value As Object)
            ' The current recordset is closed before any branch runs, so even assigning Nothing
            ' releases it.
            zzzCloseRecordset()

            ' Nothing detaches the grid: the recordset reference is dropped and the contents are
            ' cleared, but DataMode keeps its current value.
            If (value Is Nothing) Then
                m_recordset = Nothing
                Clear()
                Return
            End If

            DataMode = SUGridDataMode.Linked
            Dim buffer As VB6Data = TryCast(value, VB6Data)

            If (buffer IsNot Nothing) Then
                ' The data control's end-of-file actions are saved so they can be put back after
                ' the rows are read.
                Dim BOFAction As VBRUN.DataBOFconstants = buffer.BOFAction
                Dim EOFAction As VBRUN.DataEOFConstants = buffer.EOFAction

                Try
                    ' While the grid builds its rows, reaching either end of the recordset leaves
                    ' the cursor at BOF or EOF instead of running the caller's configured action.
                    buffer.BOFAction = VBRUN.DataBOFconstants.vbBOFActionBOF
                    buffer.EOFAction = VBRUN.DataEOFConstants.vbEOFActionEOF
                    zzzBuildRecordset(buffer.Recordset)
                Finally
                    ' The Finally block restores the caller's settings even when zzzBuildRecordset
                    ' throws.
                    buffer.BOFAction = BOFAction
                    buffer.EOFAction = EOFAction
                End Try
            Else
                ' Any other object must be a DAORecordset; CType throws InvalidCastException for
                ' other types, and Recordset then does the binding.
                Recordset = CType(value, DAORecordset)
            End If
        End Set
    End Property

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public ReadOnly Property DefaultColumns As SUGridColumns
        Get
            ' Returns the live column collection of the active layout, so changes made through it
            ' act on the grid directly.
            Return ActiveLayout.Columns
        End Get
    End Property

    <DefaultValue(GetType(Color), "Window")>
    Public Property EditBackColor As Color
        Get
            ' The edit colors belong to the masked in-cell editor, not to the grid cells, so they
            ' apply only while a cell is being edited.
            Return mskEdit.BackColor
        End Get
        Set(value As Color)
            mskEdit.BackColor = value
        End Set
    End Property

    <DefaultValue(GetType(Color), "WindowText")>
    Public Property EditForeColor As Color
        Get
            Return mskEdit.ForeColor
        End Get
        Set(value As Color)
            mskEdit.ForeColor = value
        End Set
    End Property

    Public Property EditMask(Index As Short) As String
        Get
            ' Alias of ColumnMask; both names read and write the same column field.
            Return ColumnMask(Index)
        End Get
        Set(value As String)
            ColumnMask(Index) = value
        End Set
    End Property

    <Obsolete("Utilizar [Draw]")>
    <VB6Translate("Draw")>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Property Desenhar As Boolean
        Get
            ' Forwards to Draw, so setting this alias to True also repaints the grid at once.
            Return Draw
        End Get
        Set(value As Boolean)
            Draw = value
        End Set
    End Property

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Draw As Boolean Implements ISUGrid.Draw
        Get
            Return m_draw
        End Get
        Set(value As Boolean)
            ' Setting True repaints immediately through zzzDraw; setting False only records the
            ' flag.
            m_draw = value

            If m_draw Then
                zzzDraw()
            End If
        End Set
    End Property

    <DefaultValue(False)>
    Public Property Editable As Boolean Implements ISUGrid.Editable

    <Obsolete("Utilizar [Style]")>
    <VB6Translate("Style")>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Property Estilo As SUGridStyle
        Get
            Return Style
        End Get
        Set(value As SUGridStyle)
            Style = value
        End Set
    End Property

    <Obsolete>
    <VB6Translate("Column")>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Property ColTipoDeDado(Index As Short) As SUGridColumnDataType
        Get
            ' Forwards to ColumnDataType, so this alias shares that column's data type.
            Return ColumnDataType(Index)
        End Get
        Set(value As SUGridColumnDataType)
            ColumnDataType(Index) = value
        End Set
    End Property

    Public ReadOnly Property Column(Index As Short) As SUGridColumn
        Get
            ' Index is a column index within the active layout, not a screen position; ColumnOrder
            ' maps between the two.
            Return ActiveLayout.Columns(Index)
        End Get
    End Property

    <Description("Alignment of cell text.")>
    <DefaultValue(GetType(SUGridAlignment), "0")>
    <ParenthesizePropertyName(True)>
    Public Property ColumnAlign(Index As Short) As SUGridAlignment
        Get
            Return Column(Index).Alignment
        End Get
        Set(value As SUGridAlignment)
            Column(Index).Alignment = value
        End Set
    End Property

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property ColumnAtPoint As Short
        Get
            ' zzzColumnAtPoint gives a display position under PointX, and m_visibleColumns turns
            ' that position into a column index.
            Return CShort(m_visibleColumns(CInt(zzzColumnAtPoint(PointX))))
        End Get
    End Property

    <Category("Appearance")>
    <Description("Background color shown behind text in cells.")>
    <DefaultValue(GetType(Color), "Window")>
    <ParenthesizePropertyName(True)>
    Public Property ColumnBackColor(Index As Short) As Color
        Get
            Return Column(Index).BackColor
        End Get
        Set(value As Color)
            ' A color that ToOleColor6 converts to -1 is replaced by the grid's BackColor before
            ' it is stored, so the column never keeps that value.
            If VB6Support.ToOleColor6(value) = -1 Then value = BackColor

            Column(Index).BackColor = value
            ' Only the cell body is repainted, because a cell background does not touch the
            ' headers.
            zzzDrawBody()
        End Set
    End Property

    <Category("Column Default")>
    <Description("Determines if column has help buttons when in edit mode.")>
    <DefaultValue(False)>
    <ParenthesizePropertyName(True)>
    Public Property ColumnButton(Index As Short) As Boolean
        Get
            Return Column(Index).HelpButton
        End Get
        Set(value As Boolean)
            Column(Index).HelpButton = value
        End Set
    End Property

    <DefaultValue(False)>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ColumnCellAttrs(Index As Short) As Boolean
        Get
            ' Stored on the column as FetchAttributes; the grid reads it from there.
            Return Column(Index).FetchAttributes
        End Get
        Set(value As Boolean)
            Column(Index).FetchAttributes = value
        End Set
    End Property

    <Category("Column Default")>
    <Description("Determines what ValueItems uses to format the cells text.")>
    <DefaultValue(GetType(SUGridColumnDataType), "0")>
    <ParenthesizePropertyName(True)>
    Public Property ColumnDataType(Index As Short) As SUGridColumnDataType
        Get
            Return Column(Index).DataType
        End Get
        Set(value As SUGridColumnDataType)
            Column(Index).DataType = value
        End Set
    End Property

    <Category("Column Default")>
    <Description("Setting this property to true causes the value format to be ignored when the text is drawn to the grid.")>
    <ParenthesizePropertyName(True)>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ColumnDoNotFormat(Index As Short) As Boolean
        Get
            Return Column(Index).DoNotFormat
        End Get
        Set(value As Boolean)
            Column(Index).DoNotFormat = value
        End Set
    End Property

    <DefaultValue(True)>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ColumnEditable(Index As Short) As Boolean
        Get
            Return Column(Index).Editable
        End Get
        Set(value As Boolean)
            Column(Index).Editable = value
        End Set
    End Property

    <Category("Column Default")>
    <Description("Determines if the cell can be edited. Check the individual cell events for read-only determinations.")>
    <ParenthesizePropertyName(True)>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ColumnEditAttributes(
        Index As Short, Attr As SUGridEditAttributesFlags) _
    As Boolean

        Get
            ' The edit attributes apply only to Numeric columns; for any other data type every
            ' flag reads False, whatever is stored.
            If ColumnDataType(Index) <> SUGridColumnDataType.Numeric Then Return False

            Select Case Attr
                Case SUGridEditAttributesFlags.ThousandDelimiter
                    Return Column(Index).ThousandDelimiter
                Case SUGridEditAttributesFlags.NegativeSymbol
                    Return Column(Index).Sign
                Case SUGridEditAttributesFlags.ZeroFill
                    Return Column(Index).ZeroIsValid
                Case Else
                    Return False
            End Select
        End Get

        Set(value As Boolean)
            ' A non-numeric column accepts only False, so flags can be cleared but not set. For
            ' example, setting ThousandDelimiter to True on a text column does nothing, while
            ' setting it to False is stored.
            If ColumnDataType(Index) = SUGridColumnDataType.Numeric OrElse
                value = False Then

                ' A flag value that matches none of the three cases is ignored without error.
                Select Case Attr
                    Case SUGridEditAttributesFlags.ThousandDelimiter
                        Column(Index).ThousandDelimiter = value
                    Case SUGridEditAttributesFlags.NegativeSymbol
                        Column(Index).Sign = value
                    Case SUGridEditAttributesFlags.ZeroFill
                        Column(Index).ZeroIsValid = value
                End Select
            End If
        End Set
    End Property

    <Obsolete>
    <VB6Translate("ColumnEditable")>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Property ColumnEditavel(Index As Short) As Boolean
        Get
            ' Forwards to ColumnEditable, which stores the column's Editable field.
            Return ColumnEditable(Index)
        End Get
        Set(value As Boolean)
            ColumnEditable(Index) = value
        End Set
    End Property

    <Obsolete>
    <VB6Translate("ColumnRequired")>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Property ColumnEditObrigatorio(Index As Short) As Boolean
        Get
            ' Forwards to ColumnRequired.
            Return ColumnRequired(Index)
        End Get
        Set(value As Boolean)
            ColumnRequired(Index) = value
        End Set
    End Property

    <Obsolete>
    <VB6Translate("ColumnLeaveIfEmpty")>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Property ColumnEditSaiVazio(Index As Short) As Boolean
        Get
            ' Forwards to ColumnLeaveIfEmpty.
            Return ColumnLeaveIfEmpty(Index)
        End Get
        Set(value As Boolean)
            ColumnLeaveIfEmpty(Index) = value
        End Set
    End Property

    <Obsolete>
    <VB6Translate("ColumnLeaveIfZero")>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Property ColumnEditSaiZerado(Index As Short) As Boolean
        Get
            ' Forwards to ColumnLeaveIfZero.
            Return ColumnLeaveIfZero(Index)
        End Get
        Set(value As Boolean)
            ColumnLeaveIfZero(Index) = value
        End Set
    End Property

    <Description("Determines the value that is displayed in the cell if the ColumnType is 3.")>
    <ParenthesizePropertyName(True)>
    Public Property ColumnExpression(Index As Short) As String
        Get
            Return Column(Index).Expression
        End Get

        Set(value As String)
            Column(Index).Expression = value
            ' Calls Refresh(0) so every displayed value that depends on the expression is
            ' recomputed.
            Refresh(0)
        End Set
    End Property

    <Category("Data")>
    <Description("Determines the field to which the column will bind when DataMode is set to rpLinked.")>
    <DefaultValue("")>
    <ParenthesizePropertyName(True)>
    Public Property ColumnField(Index As Short) As String
        Get
            Return Column(Index).Field
        End Get
        Set(value As String)
            ' The field binding changes only in a user-defined layout; otherwise the assignment is
            ' dropped without error.
            If UserLayout Then
                ' Assigning to the index just past the last column adds one column. For example,
                ' with Columns = 3, ColumnField(4) = "Name" grows the layout to 4 columns and
                ' binds column 4.
                If Index = Columns + 1 Then Columns += 1
                Dim Col As SUGridColumn = Column(Index)

                Col.Field = value

                ' A non-blank field makes the column Bound. Clearing the field turns a Bound
                ' column back into Unbound, and other types such as Calculated stay as they are.
                If Not String.IsNullOrWhiteSpace(value) Then
                    Col.ColumnType = SUGridColumnType.Bound
                ElseIf Col.ColumnType = SUGridColumnType.Bound Then
                    Col.ColumnType = SUGridColumnType.Unbound
                End If

                Refresh(0)
            End If
        End Set
    End Property

    <Category("Appearance")>
    <Description("Determines the default font style of cells in this column."),
     DefaultValue(0), ParenthesizePropertyName(True)>
    Public Property ColumnFontStyle(Index As Short) As SUGridFontStyle
        Get
            Return Column(Index).FontStyle
        End Get
        Set(value As SUGridFontStyle)
            Column(Index).FontStyle = value
            ' Font style is a body attribute, so only the body is repainted.
            zzzDrawBody()
        End Set
    End Property

    <Category("Appearance")>
    <Description("Foreground color (text, pictures) of cells.")>
    <DefaultValue(GetType(Color), "WindowText")>
    <ParenthesizePropertyName(True)>
    Public Property ColumnForeColor(Index As Short) As Color
        Get
            Return Column(Index).ForeColor
        End Get
        Set(value As Color)
            ' As with ColumnBackColor, a color that converts to -1 falls back to the grid's
            ' ForeColor.
            If VB6Support.ToOleColor6(value) = -1 Then value = ForeColor

            Column(Index).ForeColor = value
            zzzDrawBody()
        End Set
    End Property

    <Category("Header")>
    <Description("Alignment of headers and fixed rows.")>
    <DefaultValue(GetType(SUGridAlignment), "0")>
    <ParenthesizePropertyName(True)>
    Public Property ColumnHeaderAlign(Index As Short) As SUGridAlignment
        Get
            Return Column(Index).HeaderAlign
        End Get
        Set(value As SUGridAlignment)
            Column(Index).HeaderAlign = value
            ' Header alignment triggers a full zzzDraw, while header font style below repaints
            ' only the headers.
            zzzDraw()
        End Set
    End Property

    <Category("Header")>
    <Description("Determines the default font style of cells in this column.")>
    <DefaultValue(0), ParenthesizePropertyName(True)>
    Public Property ColumnHeaderFontStyle(Index As Short) As SUGridFontStyle
        Get
            Return Column(Index).HeaderFontStyle
        End Get
        Set(value As SUGridFontStyle)
            Column(Index).HeaderFontStyle = value
            zzzDrawHeaders()
        End Set
    End Property

    <Obsolete>
    <VB6Translate("ColumnHeaderFontStyle")>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Property ColumnHeadFontStyle(Index As Short) As SUGridFontStyle
        Get
            ' Forwards to ColumnHeaderFontStyle, so the header repaint happens through that
            ' setter.
            Return ColumnHeaderFontStyle(Index)
        End Get
        Set(value As SUGridFontStyle)
            ColumnHeaderFontStyle(Index) = value
        End Set
    End Property

    <DefaultValue(0)>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ColumnHelpContextID(Index As Short) As Integer
        Get
            Return Column(Index).HelpContextID
        End Get
        Set(value As Integer)
            Column(Index).HelpContextID = value
        End Set
    End Property

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ColumnIndex As Integer Implements ISUGrid.ColumnIndex
        Get
            ' Col holds the current column index; a value of 0 means no column is selected.
            Return Col
        End Get
        Set(value As Integer)
            ' With no current row, only the column selection changes. With a current row,
            ' zzzSetCurrentCell moves the whole cell so that row and column stay in step.
            If RowIndex = 0 Then
                Col = CShort(value)
            Else
                zzzSetCurrentCell(RowIndex, CShort(value))
            End If
        End Set
    End Property

    <Description("Determines if character validation occurs when entering a column.")>
    <DefaultValue(False)>
    <ParenthesizePropertyName(True)>
    Public Property ColumnLeaveIfEmpty(
        Index As Short) As Boolean

        Get
            ' Stored on the column; it is read when a cell in this column is edited.
            Return Column(Index).LeaveIfEmpty
        End Get
        Set(value As Boolean)
            Column(Index).LeaveIfEmpty = value
        End Set
    End Property

    <Description("Determines if character validation occurs when entering a column.")>
    <DefaultValue(False)>
    <ParenthesizePropertyName(True)>
    Public Property ColumnLeaveIfZero(
        Index As Short) As Boolean

        Get
            Return Column(Index).LeaveIfZero
        End Get
        Set(value As Boolean)
            Column(Index).LeaveIfZero = value
        End Set
    End Property

    <Description("When the cell is in edit mode this property will determine the maximum length the text can become."),
     DefaultValue(1)>
    Public Property ColumnLength(Index As Short) As Short
        Get
            ' The column stores Length in a wider type, and CShort narrows it here.
            Return CShort(Column(Index).Length)
        End Get
        Set(value As Short)
            Column(Index).Length = value
        End Set
    End Property

    <Description("Determines if a column can not be resized with the mouse during run time.")>
    <ParenthesizePropertyName(True)>
    <DefaultValue(False)>
    Public Property ColumnLocked(Index As Short) As Boolean
        Get
            ' Stored on the column and read when columns are resized with the mouse.
            Return Column(Index).Locked
        End Get
        Set(value As Boolean)
            Column(Index).Locked = value
        End Set
    End Property

    <Description("Column mask for use when editing the cell or when using the column data type 7.")>
    <ParenthesizePropertyName(True)>
    Public Property ColumnMask(Index As Short) As String
        Get
            Return Column(Index).Mask
        End Get
        Set(value As String)
            ' The mask is stored on the column and is used when its cells are edited.
            Column(Index).Mask = value
        End Set
    End Property

    <Description("The header text displayed for the column. If the last column the grid will no longer control the width."),
     DefaultValue("")>
    Public Property ColumnName(Index As Short) As String Implements ISUGrid.ColumnName
        Get
            Return Column(Index).Header
        End Get
        Set(value As String)
            ' Like ColumnField, assigning the index just past the last column adds a column, but
            ' here no UserLayout check applies.
            If Index = Columns + 1 Then Columns += 1
            Column(Index).Header = value
            ' Only the header strip is repainted, since the header text is all that changed.
            zzzDrawHeaders()
        End Set
    End Property

    <Obsolete>
    <VB6Translate("ColumnDoNotFormat")>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Property ColumnNaoFormatarAoExibir(Index As Short) As Boolean
        Get
            ' Forwards to ColumnDoNotFormat.
            Return ColumnDoNotFormat(Index)
        End Get
        Set(value As Boolean)
            ColumnDoNotFormat(Index) = value
        End Set
    End Property

    <Description("Determines the actual column order on the screen.")>
    <ParenthesizePropertyName(True)>
    Public Property ColumnOrder(Index As Short) As Short Implements ISUGrid.ColumnOrder
        Get
            ' m_visibleColumns holds column indexes in screen order from position 1 upward, so the
            ' position where Index is found is its order; a hidden column returns 0.
            For a As Short = 1 To CShort(m_visibleColumns.Count)
                If m_visibleColumns(a) = Index Then Return a
            Next

            Return 0
        End Get
        Set(value As Short)
            ' Reordering is refused while the grid is Editable and for positions below 1.
            If Editable OrElse value < 1 Then Return

            For a As Short = 1 To CShort(m_visibleColumns.Count)
                ' The loop only searches for the current position of Index; once found, all work
                ' happens in that pass and the loop exits.
                If m_visibleColumns(a) <> Index Then Continue For

                If a <> value Then
                    ' Moving left: each entry from the target up to the old slot shifts one place
                    ' right. For example, [3,1,4,2] with ColumnOrder(2) = 1 finds column 2 at
                    ' position 4, shifts to [3,3,1,4], then writes 2 at position 1 to give
                    ' [2,3,1,4].
                    If a > value Then
                        Do
                            m_visibleColumns(a) = m_visibleColumns(a - 1S)
                            a -= 1S
                        Loop While a <> value

                        m_visibleColumns(value) = Index
                    ElseIf a < value Then
                        ' Moving right: the entries after the old slot shift one place left down
                        ' to the target, and Index is then written into the freed target slot.
                        Do
                            m_visibleColumns(a) = m_visibleColumns(a + 1S)
                            a += 1S
                        Loop While a <> value

                        m_visibleColumns(value) = Index
                    End If

                    Dim count As Short = CShort(m_visibleColumns.Count)
                    a = 1S

                    ' Every visible column's Order is rewritten to its new position, so the
                    ' columns agree with m_visibleColumns before zzzRefresh lays them out.
                    While a <= count
                        zzzVisibleColumn(a).Order = a
                        a += 1S
                    End While

                    zzzRefresh()
                End If

                Exit For
            Next
        End Set
    End Property

    Public ReadOnly Property ColumnRectLeft(Index As Short) As Single
        Get
            ' The range check compares column indexes with FirstVisibleColumn and
            ' LastVisibleColumn. Inside it, the column's Left is shifted by the left offsets of
            ' picGrid and fraContainer; outside it, 0 is returned.
            If Index >= FirstVisibleColumn AndAlso Index <= LastVisibleColumn Then
                Return Column(Index).Left + picGrid.Left + fraContainer.Left
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property ColumnRectWidth(Index As Short) As Single
        Get
            ' Returns VirtualWidth, the width the layout uses, which can differ from the Width set
            ' through ColumnWidth.
            Return Column(Index).VirtualWidth
        End Get
    End Property

    <Description("Determines if text is validated before leaving the cell when the user is moving by click.")>
    Public Property ColumnRequired(Index As Short) As Boolean
        Get
            ' Stored on the column and read when the user leaves a cell of this column.
            Return Column(Index).Required
        End Get
        Set(value As Boolean)
            Column(Index).Required = value
        End Set
    End Property

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Columns As Integer Implements ISUGrid.Columns
        Get
            ' With no active layout the grid reports no columns, and the setter below ignores any
            ' assignment.
            If ActiveLayout Is Nothing Then Return 0

            Return ActiveLayout.ColumnCount
        End Get
        Set(value As Integer)
            If value < 0 OrElse ActiveLayout Is Nothing Then Return

            ' Setting 0 blanks each column's header and value list, then clears the grid.
            ' ActiveLayout.ColumnCount itself is left unchanged.
            If value = 0 Then
                For a As Integer = 1 To ActiveLayout.ColumnCount
                    With Column(CShort(a))
                        .Header = String.Empty
                        .VListCount = 0
                    End With
                Next

                Clear()
            ElseIf ActiveLayout.ColumnCount <> value Then
                ActiveLayout.ColumnCount = value
                zzzRefresh()
            End If
        End Set
    End Property

    <DefaultValue(SUGridScrollBar.Never)>
    Public Property ColumnScrollbar(Index As Short) As SUGridScrollBar
        Get
            ' Stored on the column; no redraw is triggered here.
            Return Column(Index).Scrollbar
        End Get
        Set(value As SUGridScrollBar)
            Column(Index).Scrollbar = value
        End Set
    End Property

    <Obsolete>
    <VB6Translate("ColumnLength")>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Property ColumnSize(Index As Short) As Short
        Get
            ' Forwards to ColumnLength.
            Return ColumnLength(Index)
        End Get
        Set(value As Short)
            ColumnLength(Index) = value
        End Set
    End Property

    <Obsolete>
    <VB6Translate("ColumnAlign")>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Property ColumnStyle(index As Short) As Integer Implements ISUGrid.ColumnStyle
        Get
            ' Packs the column into a legacy integer: bits &H3 hold cell alignment, bits &H70 hold
            ' header alignment, and &H2000 is added when the column is not editable. An alignment
            ' that matches no case adds nothing.
            Dim style As Integer
            Dim gridColumn As SUGridColumn = Column(index)

            Select Case gridColumn.Alignment
                Case SUGridAlignment.Center
                    style = 1
                Case SUGridAlignment.Right
                    style = 2
                Case SUGridAlignment.Left
                    style = 0
            End Select

            Select Case gridColumn.HeaderAlign
                Case SUGridAlignment.Center
                    style += &H20
                Case SUGridAlignment.Right
                    style += &H30
                Case SUGridAlignment.Left
                    style += VK_SHIFT
            End Select

            If Not gridColumn.Editable Then style += &H2000

            Return style
        End Get
        Set(value As Integer)
            Dim gridColumn As SUGridColumn = Column(index)

            ' Decodes the same layout. For example, &H2022 gives Right alignment (&H2022 And &H3 =
            ' 2), a Center header (&H2022 And &H70 = &H20) and a read-only column. A low-bit value
            ' of 3 leaves the alignment unchanged.
            Select Case value And &H3
                Case 1
                    gridColumn.Alignment = SUGridAlignment.Center
                Case 2
                    gridColumn.Alignment = SUGridAlignment.Right
                Case 0
                    gridColumn.Alignment = SUGridAlignment.Left
            End Select

            ' Header alignment goes through ColumnHeaderAlign so the grid repaints. Bit patterns
            ' other than &H10, &H20 and &H30 leave the header alignment unchanged.
            Select Case value And &H70
                Case &H20
                    ColumnHeaderAlign(index) = SUGridAlignment.Center
                Case &H30
                    ColumnHeaderAlign(index) = SUGridAlignment.Right
                Case &H10
                    ColumnHeaderAlign(index) = SUGridAlignment.Left
            End Select

            Select Case value And &H2000
                Case 0
                    gridColumn.Editable = True
                Case &H2000
                    gridColumn.Editable = False
            End Select
        End Set
    End Property

    <DefaultValue("")>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ColumnText(Index As Short) As String Implements ISUGrid.ColumnText
        Get
            ' buffer is passed by reference to the fetch calls below and stays empty when no
            ' branch fills it.
            Dim buffer As String = String.Empty

            ' Row 0, rows past Rows and image columns have no text, so they return an empty string
            ' before any fetch or evaluation.
            If ReferenceRow = 0 OrElse ReferenceRow > Rows OrElse
                Column(Index).DataType = SUGridColumnDataType.Image Then

                Return String.Empty
            End If

            ' In None mode the host supplies each value through OnFetch, except calculated
            ' columns, whose expression is built for the row and evaluated locally.
            If DataMode = SUGridDataMode.None Then
                If ColumnType(Index) <> SUGridColumnType.Calculated Then
                    OnFetch(ReferenceRow, Index, buffer)
                Else
                    With Column(Index)
                        buffer = zzzAvaliaExpressao(zzzGetExpression(ReferenceRow, .Expression))
                    End With
                End If
            ElseIf DataMode = SUGridDataMode.Linked Then
                ' In a user-defined linked layout the column type picks the source. Unbound values
                ' come from OnFetchUnBound with the row's bookmark, calculated values are
                ' evaluated against the recordset at that bookmark, and a column type of 0 reads
                ' bound text.
                If UserLayout Then
                    If ColumnType(Index) = SUGridColumnType.Unbound Then
                        OnFetchUnBound(
                            ReferenceRow, Index, m_bookmarks(ReferenceRow), buffer)

                    ElseIf ColumnType(Index) = SUGridColumnType.Calculated Then
                        With Column(Index)
                            buffer = zzzAvaliaExpressaoEx(
                                zzzGetExpression(ReferenceRow, .Expression),
                                m_recordset, m_bookmarks(ReferenceRow))
                        End With
                    ElseIf ColumnType(Index) = 0 Then
                        buffer = zzzBoundColumnText(ReferenceRow, Index)
                    End If
                Else
                    ' Without a user layout every column is read as bound text from the recordset.
                    buffer = zzzBoundColumnText(ReferenceRow, Index)
                End If
            Else
                buffer = String.Empty
            End If

            Return buffer
        End Get
        Set(value As String)
            ' Only cells currently on screen can be set: the column must be inside the visible
            ' column range and the row between TopRow and BottomRow.
            If Index < FirstVisibleColumn OrElse Index > LastVisibleColumn OrElse
                ReferenceRow < TopRow OrElse ReferenceRow > BottomRow Then

                Return
            End If

            With Column(Index)
                ' Bound and calculated cells get their value from the data source or expression,
                ' so assignments to them are dropped.
                If .ColumnType = SUGridColumnType.Bound OrElse
                    .ColumnType = SUGridColumnType.Calculated Then

                    Return
                End If

                ' When this exact cell is open in the masked editor, the text goes into the
                ' editor, and the cell is updated when the edit ends.
                If ReferenceRow = m_editedRow AndAlso Index = m_editedColumn AndAlso
                    mskEdit.Visible Then

                    mskEdit.Text = value
                Else
                    ' A read-only cell is written straight into m_buffer at the row's on-screen
                    ' slot and repainted. An editable cell must pass full validation, and a failed
                    ' validation stops the assignment.
                    If Not .Editable Then
                        m_buffer(zzzVisibleRowIndex(ReferenceRow), Index) = value
                        zzzDrawCell(ReferenceRow, Index)
                    ElseIf Not zzzValidateCell(ReferenceRow, Index, value,
                        True, SUGrid.ValidationType.eComplete) Then

                        Return
                    End If

                    ' Other cells on the row may compute from this value, so the whole row is
                    ' refreshed when the grid has any calculated column.
                    If m_haveCalculatedColumn Then zzzRefreshRow(ReferenceRow)
                End If
            End With
        End Set
    End Property

    <Description("Determines the text the user see when mouse hovering over a cell."),
     DefaultValue(""),
     ParenthesizePropertyName(True)>
    Public Property ColumnToolTipText(index As Short) As String
        Get
            ' Stored on the column and read when the mouse hovers over a cell.
            Return Column(index).ToolTipText
        End Get
        Set(value As String)
            Column(index).ToolTipText = value
        End Set
    End Property

    Public Property ColumnToolTipType(index As Short) As SUGridToolTipType
        Get
            Return Column(index).ToolTipType
        End Get
        Set(value As SUGridToolTipType)
            ' Stored on the column together with ToolTipText; no redraw is triggered.
            Column(index).ToolTipType = value
        End Set
    End Property

    <Description("0-None(cell type unknown), 1-Bound, 2-Unbound, 3-Calculated, 4-Special.")>
    <DefaultValue(SUGridColumnType.Unbound)>
    Public Property ColumnType(index As Short) As SUGridColumnType
        Get
            Return Column(index).ColumnType
        End Get
        Set(value As SUGridColumnType)
            Column(index).ColumnType = value
            ' Changing the type changes where ColumnText gets its value, so the grid refreshes.
            Refresh(0)
        End Set
    End Property

    <Description("Determines if string validation occurs when entering a column.")>
    <DefaultValue(False)>
    <ParenthesizePropertyName(True)>
    Public Property ColumnValidateWithClick(index As Short) As Boolean
        Get
            ' Stored on the column and read when the user moves out of a cell by clicking.
            Return Column(index).ValidateWithClick
        End Get
        Set(value As Boolean)
            Column(index).ValidateWithClick = value
        End Set
    End Property

    <Obsolete>
    <VB6Translate("ColumnScrollbar")>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <DefaultValue(SUGridScrollBar.Never)>
    Public Property ColumnVertScroll(index As Short) As SUGridScrollBar
        Get
            ' Forwards to ColumnScrollbar.
            Return ColumnScrollbar(index)
        End Get
        Set(value As SUGridScrollBar)
            ColumnScrollbar(index) = value
        End Set
    End Property

    <DefaultValue(True)>
    <ParenthesizePropertyName(True)>
    Public Property ColumnVisible(index As Short) As Boolean Implements ISUGrid.ColumnVisible
        Get
            Return Column(index).Visible
        End Get
        Set(value As Boolean)
            ' The last visible column cannot be changed, so the grid always keeps at least one
            ' column on screen; any assignment to it is ignored.
            If m_visibleColumns.Count = 1 AndAlso m_visibleColumns(1) = index Then Return

            Column(index).Visible = value

            ' Hiding the selected column clears the column selection, so the current cell never
            ' points at a hidden column.
            If Not value AndAlso index = ColumnIndex Then Col = 0
            ' m_refreshOrder makes the following zzzRefresh rebuild the visible column order,
            ' adding or dropping this column.
            m_refreshOrder = True
            zzzRefresh()
        End Set
    End Property

    <Description("The width of the column in twips."),
     DefaultValue(1440)>
    Public Property ColumnWidth(index As Short) As Short Implements ISUGrid.ColumnWidth
        Get
            ' The column stores the width in a wider type, and CShort narrows it; the setter's
            ' zzzRefresh recomputes the layout.
            Return CShort(Column(index).Width)
        End Get
        Set(value As Short)
            Column(index).Width = value
            zzzRefresh()
        End Set
    End Property

    <Obsolete>
    <VB6Translate("ColumnLength")>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Property ColumnWidthEdit(index As Short) As Short
        Get
            ' Forwards to ColumnLength; despite the name, it does not touch ColumnWidth.
            Return ColumnLength(index)
        End Get
        Set(value As Short)
            ColumnLength(index) = value
        End Set
    End Property

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property CurCellVisible As Boolean
        Get
            ' AndAlso binds tighter than OrElse, so two separate conditions each make the cell
            ' count as hidden. One is a current row outside TopRow..BottomRow (row 0 is exempt);
            ' the other is a nonzero current column that is not visible.
            If (RowIndex <> 0) AndAlso (RowIndex < TopRow OrElse RowIndex > BottomRow) OrElse
                ColumnIndex <> 0 AndAlso Not zzzIsColumnVisible(CShort(ColumnIndex)) Then

                Return False
            End If

            Return True
        End Get
        Set(value As Boolean)
            ' Only True acts; assigning False does not scroll or move anything.
            If Not value Then Return
            ' A current row past the end is first clamped to the last row.
            If RowIndex > Rows Then Row = Rows

            If RowIndex <> 0 Then
                If RowIndex < TopRow Then
                    TopRow = RowIndex
                ElseIf RowIndex > BottomRow Then
                    ' A row below the view is scrolled to the bottom edge. For example, with 10
                    ' visible rows (m_rowTop.Count = 10) and RowIndex = 25, TopRow becomes 16, so
                    ' rows 16 to 25 are shown.
                    TopRow = RowIndex - m_rowTop.Count + 1
                End If

                If ColumnIndex > 0 Then
                    If ColumnIndex < FirstVisibleColumn Then
                        FirstVisibleColumn = CShort(ColumnIndex)
                    ElseIf ColumnIndex > LastVisibleColumn Then
                        LastVisibleColumn = CShort(ColumnIndex)
                    End If

                    ' After scrolling, an editable cell is opened for editing, unless the masked
                    ' or combo editor is already showing, which would otherwise start a second
                    ' edit.
                    If Column(CShort(ColumnIndex)).Editable AndAlso
                        Not mskEdit.Visible AndAlso Not CType(cmbEdit, Control).Visible Then

                        zzzEdit()
                    End If
                End If
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Combo-box in-cell editor; its Visible state tells CurCellVisible whether a combo edit is in
    ''' progress.
    ''' </summary>
    Private WithEvents cmbEdit As SUComboBox
    ''' <summary>
    ''' Masked in-cell editor; its colors are EditBackColor and EditForeColor, and its visibility
    ''' marks an active text edit that ColumnText writes into.
    ''' </summary>
    Private WithEvents mskEdit As BravoVex

End Class
