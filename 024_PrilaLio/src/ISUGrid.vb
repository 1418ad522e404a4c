' Grid control members in VB6 form. The grid raises events for cell drawing and validation, data
' and tool tip fetching, clicks, keys, paging and row changes. Per-column settings are properties
' indexed by a Short column number, beside a typed Column collection of SUGridColumn.
Imports VBLibrary
Imports VBLibrary.Events

Public Interface ISUGrid
    Inherits ISUControl

    ''' <summary>
    ''' The handler types are nested in SUGrid, so handlers use delegates such as
    ''' SUGrid.ColEventHandler.
    ''' </summary>
    Event ButtonClickExt As SUGrid.ColEventHandler
    Event CellDraw As SUGrid.CellDrawEventHandler
    Event CellValidate As SUGrid.CellValidateEventHandler
    Event ClickOnPoint As SUGrid.ClickOnPointEventHandler
    Event Fetch As SUGrid.FetchEventHandler
    Event FetchToolTip As SUGrid.FetchToolTipEventHandler
    Event FetchUnBound As SUGrid.FetchUnBoundEventHandler
    Event KeyDown As VB6KeyEventHandler
    Event PageEvent As VB6EventHandler
    Event RowChange As VB6EventHandler
    Event RowDelete As SUGrid.RowEventHandler
    Event RowInfo As SUGrid.RowEventHandler
    Event RowInsert As SUGrid.RowEventHandler

    Property AllowTabs As Boolean
    Property ColumnIndex As Integer
    ''' <summary>
    ''' Default property: for an ISUGrid g, g(i) reads or sets ColumnName(i).
    ''' </summary>
    Default Property ColumnName(Index As Short) As String
    Property ColumnOrder(Index As Short) As Short
    Property Columns As Integer
    Property ColumnStyle(Index As Short) As Integer
    Property ColumnText(Index As Short) As String
    Property ColumnVisible(Index As Short) As Boolean
    Property ColumnWidth(Index As Short) As Short
    ''' <summary>
    ''' Linked or None; the aliases of SUGridDataMode map onto these two.
    ''' </summary>
    Property DataMode As SUGridDataMode
    Property Draw As Boolean
    Property Editable As Boolean
    Property FirstVisibleColumn As Short
    Property Header As String
    Property HeaderBackColor As System.Drawing.Color
    Property HeaderForeColor As System.Drawing.Color
    Property HeaderVisible As Boolean
    Property InsertEmptyRowOnEnter As Boolean
    Property LayoutIndex As Integer
    Property LineInsertType As SUGridLineInsertType
    Property MarqueeStyle As SUGridMarqueeStyle
    Property NumberFormat As SUGridNumberFormat
    ''' <summary>
    ''' Paging state, beside the PageEvent event.
    ''' </summary>
    Property PageIndex As Integer
    Property PageSize As Integer
    Property PaginatorDataLength As Integer
    Property Recordset As Object
    Property ReferenceRow As Integer
    Property RemoveEmptyRowOnExit As Boolean
    Property RowIndex As Integer
    Property Rows As Integer
    Property SelectedBackColor As System.Drawing.Color
    Property SelectedForeColor As System.Drawing.Color
    Property UserLayout As Boolean
    Property VListColumn As Short
    Property VListCount As Short
    Property VListData(Index As Short) As String
    Property VListDefault As Short
    Property VListPicture(Index As Short) As System.Drawing.Image
    Property VListStyle As Short
    Property VListText(Index As Short) As String
    ''' <summary>
    ''' Write-only: callers can assign a column number but cannot read it back.
    ''' </summary>
    WriteOnly Property RefreshColumn As Short
    ReadOnly Property Column As ISUCollection(Of SUGridColumn)

    Sub Clear()
    ''' <summary>
    ''' The row argument is optional and is 0 when omitted.
    ''' </summary>
    Sub Refresh(Optional ByVal [row] As Integer = 0)

End Interface
