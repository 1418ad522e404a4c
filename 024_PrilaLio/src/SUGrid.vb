' Declares the constants, state fields and events of a grid user control that inherits
' SUUserControl and implements ISUGrid. The class attributes register it with the designer and
' toolbox, make Fetch its default event, and map legacy COM event names onto the events declared
' here; for example, ClickButton maps to ButtonClick. The fields hold the data source (DAO
' database, recordset and record source), a one-indexed list of layouts, the current row and
' column, scrolling and visibility settings, and transient flags for editing, dragging and focus.
#Region " Imports "

Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Runtime.InteropServices
Imports VBLibrary
Imports VBLibrary.Auxliliary.Printing
Imports VBLibrary.DAO
Imports VBLibrary.Events
Imports VBLibrary.FunctionsString

#End Region

<DefaultEvent("Fetch")> _
<Designer(GetType(SUGridDesigner))> _
<ProgId("TrGrid.TrueGrid")> _
<ToolboxBitmap(GetType(DataGridView))> _
<ToolboxItem(True)> _
<VB6Object("TrGrid.TrueGrid", TranslateEvents:="ClickButton=ButtonClick,ClickButtonExt=ButtonClickExt,UnBoundFetch=FetchUnBound,ExcluirLinha=RowDelete,InserirLinha=RowInsert,LayoutMontado=LayoutFinished,SaindoTrueGrid=Leaving,DragCell=CellDrag,DrawCell=CellDraw,GetCellAttributes=CellAttributes,WillCellChange=CellWillChange,ValidateCell=CellValidate", Priority:=10)> _
Partial Public Class SUGrid
    Inherits SUUserControl
    Implements ISUGrid

#Region " Constants "

    ''' <summary>
    ''' These are signed steps, so a position moves by adding a direction; for example, column 4
    ''' plus DIRECTION_BACKWARD gives column 3.
    ''' </summary>
    Private Const DIRECTION_BACKWARD As Short = -1
    Private Const DIRECTION_FORWARD As Short = 1
    ''' <summary>
    ''' 32768 is &amp;H8000, the high-order bit of a 16-bit Windows key state, which is set while
    ''' the key is held down.
    ''' </summary>
    Private Const KEY_PRESSED As Integer = 32768
    ''' <summary>
    ''' This follows from 1440 twips per inch divided by 96 pixels per inch, so 10 pixels is 150
    ''' twips; the ratio is fixed and does not follow other DPI settings.
    ''' </summary>
    Private Const TWIPS_PER_PIXEL As Short = 15
    ''' <summary>
    ''' VK_LSHIFT, VK_SHIFT and VK_TAB are the standard Windows virtual-key codes for left Shift,
    ''' either Shift, and Tab.
    ''' </summary>
    Private Const VK_LSHIFT As Integer = 160
    Private Const VK_SHIFT As Integer = 16
    Private Const VK_TAB As Integer = 9

#End Region

#Region " Fields "

    Private m_column As Short
    Private m_dataMode As SUGridDataMode
    Private m_database As DAODatabase
    Private m_draw As Boolean
    Private m_extendLastColumn As Boolean
    Private m_firstVisibleColumn As Short
    Private m_header As String
    Private m_headerAlign As SUGridAlignment
    Private m_headerBackColor As Color
    Private m_headerFontStyle As SUGridFontStyle
    Private m_headerVisible As Boolean
    Private m_horzScrollBar As SUGridScrollBar
    Private m_inactiveBackColor As Color
    Private m_inactiveForeColor As Color
    Private m_lastVisibleColumn As Short
    Private m_layoutIndex As Integer
    ''' <summary>
    ''' The list is one-indexed, so the first layout sits at index 1 rather than 0.
    ''' </summary>
    Private m_layouts As New OneIndexedList(Of SUGridLayout)
    Private m_lineSelector As Boolean
    Private m_recordset As DAORecordset
    Private m_recordSource As String
    Private m_row As Integer
    Private m_rows As Integer
    Private m_style As SUGridStyle
    Private m_topRow As Integer
    Private m_vertScrollBar As SUGridScrollBar
    Private m_activeLayout As SUGridLayout
    Private m_bookmarks As Object()
    Private m_buffer As New SUGridStringTable
    Private m_buildingRecordset As Boolean
    Private m_changingColumn As Boolean
    Private m_clickColumn As Short
    Private m_clickRow As Integer
    Private m_closeRecordset As Boolean
    Private m_columnMove As Short
    Private m_dontScroll As Boolean
    Private m_drag As Boolean
    Private m_dragColumn As Short
    Private m_dragRow As Integer
    Private m_editedColumn As Short
    Private m_editedRow As Integer
    Private m_executingEvent As EventType
    Private m_exitReason As SUGridExitReason
    Private m_focusAsync As Boolean
    Private m_focused As Boolean
    Private m_haveCalculatedColumn As Boolean
    Private m_horzScrollBarVisible As Boolean
    Private m_ignoreEnter As Boolean
    Private m_ignoreResize As Boolean
    Private m_keepValue As Boolean
    Private m_lastControl As Control
    Private m_lastColumn As Short
    Private m_lastRow As Integer
    Private m_lastStopColumn As Short
    Private m_lineHeight As Single
    ''' <summary>
    ''' ReadOnly fixes only the list reference; menus can still be added to or removed from it.
    ''' </summary>
    Private ReadOnly m_menus As New List(Of VB6Menu)
    Private m_modifiedRow As Integer
    Private m_modifiedCol As Short
    Private m_modifiedVal As String
    Private m_mouseButton As Short
    Private m_mouseOnSelector As Boolean
    Private m_picbuf As New SUGridImageTable
    Private m_pictureX As Single
    Private m_pictureY As Single
    Private m_refreshData As Boolean
    Private m_refreshOrder As Boolean
    ''' <summary>
    ''' This list is also one-indexed and holds Single values, so entries can keep fractional
    ''' positions.
    ''' </summary>
    Private ReadOnly m_rowTop As New OneIndexedList(Of Single)
    Private m_selectorWidth As Single
    Private m_showToolTip As Boolean
    Private m_titleHeight As Single
    Private m_validated As Boolean
    Private m_vertScrollBarVisible As Boolean
    ''' <summary>
    ''' Column numbers are stored as Short, like m_column and the other column fields, starting at
    ''' index 1.
    ''' </summary>
    Private m_visibleColumns As New OneIndexedList(Of Short)
    Private m_visibleRows As Short
    Private _UserLayout As Boolean
    Private _VListColumn As Short

#End Region

#Region " Controls "

    Private components As IContainer

#End Region

#Region " Events "

    Public Event CellAttributes As CellEventHandler
    Public Event CellChange As VB6EventHandler
    Public Event CellDrag As CellEventHandler
    ''' <summary>
    ''' Events marked Implements satisfy ISUGrid, so handlers attached through the interface reach
    ''' the same event as handlers attached through SUGrid.
    ''' </summary>
    Public Event CellDraw As CellDrawEventHandler Implements ISUGrid.CellDraw
    Public Event CellValidate As CellValidateEventHandler Implements ISUGrid.CellValidate
    Public Event CellWillChange As CellWillChangeEventHandler
    Public Event ButtonClick As VB6EventHandler
    Public Event ButtonClickExt As ColEventHandler Implements ISUGrid.ButtonClickExt
    ''' <summary>
    ''' Shadows hides the inherited Click. Code that holds the control as SUGrid binds to this
    ''' VB6EventHandler event, while code that holds it as a base type still gets the inherited
    ''' Click.
    ''' </summary>
    Public Shadows Event Click As VB6EventHandler
    Public Event ClickExt As ClickExtEventHandler
    Public Event ClickOnPoint As ClickOnPointEventHandler Implements ISUGrid.ClickOnPoint
    Public Event ColumnChange As VB6EventHandler
    Public Event DblClick As VB6EventHandler
    Public Event DblClickExt As ClickExtEventHandler
    ''' <summary>
    ''' Because Fetch is the DefaultEvent, double-clicking the control in the designer creates a
    ''' handler for this event.
    ''' </summary>
    Public Event Fetch As FetchEventHandler Implements ISUGrid.Fetch

#End Region

End Class
