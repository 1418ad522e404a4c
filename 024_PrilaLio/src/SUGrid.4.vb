Option Compare Text

Imports System.ComponentModel
Imports Microsoft.VisualBasic.CompilerServices
Imports VBLibrary
Imports VBLibrary.Extensions


Partial Public Class SUGrid
    Inherits SUUserControl
    Implements ISUGrid

#Region "Variables Declarations"

    Private WithEvents scrVertical As System.Windows.Forms.VScrollBar

#End Region

#Region "Properties ExcluirLinhaVaziaAoSair"

    ''' <summary>
    ''' Property to enable the delete row event to be fired
    ''' by cancel a insertion. 
    ''' </summary>
    ''' <remarks>Sets or returns a value to auto delete a
    ''' empty inserted line.</remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <Obsolete("Utilizar [RemoveEmptyRowOnExit]"), VB6Translate("RemoveEmptyRowOnExit")>
    Public Property ExcluirLinhaVaziaAoSair As Boolean
        Get
            ' Forwards to RemoveEmptyRowOnExit so both names share one value.
            Return RemoveEmptyRowOnExit
        End Get
        Set
            RemoveEmptyRowOnExit = Value
        End Set
    End Property

#End Region

#Region "Properties ExitMode"

    ''' <summary>
    ''' Property to set behavior when exit the selected cell.
    ''' </summary>
    ''' <remarks>Sets and returns a value that determines how the grid handles the UI
    ''' features when the user press TAB key.</remarks>
    <DefaultValue(SUGridSelectionExitMode.Hide)>
    Public Property ExitMode As SUGridSelectionExitMode
#End Region

#Region "Properties ExtendLastColumn"

    ''' <summary>
    ''' Property when type of data column when the grid is not filled.
    ''' </summary>
    ''' <remarks>Sets and returns a value indicating whether the last visible column
    ''' should be extended to fit remaining space when the columns 
    ''' do not completely fill the grid.</remarks>
    <DefaultValue(True)>
    Public Property ExtendLastColumn As Boolean
        Get
            Return m_extendLastColumn
        End Get
        Set
            m_extendLastColumn = Value
            ' The grid is redrawn on every assignment, even when the value is unchanged.
            zzzDraw()
        End Set
    End Property

#End Region

#Region "Properties ExtendRightCol"

    ''' <summary>
    ''' Property when type of data column when the grid is not filled.
    ''' </summary>
    ''' <remarks>Sets and returns a value indicating whether the last visible column
    ''' should be extended to fit remaining space.</remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <Obsolete("Utilizar [ExtendLastColumn]"), VB6Translate("ExtendLastColumn")>
    Public Property ExtendRightCol As Boolean
        Get
            Return ExtendLastColumn
        End Get
        Set
            ExtendLastColumn = Value
        End Set
    End Property

#End Region

#Region "Properties FirstVisibleColumn"

    ''' <summary>
    ''' Property to set the first visible column.
    ''' </summary>
    ''' <remarks>Sets the number of the first visible column in the grid. 
    ''' If the <see cref="SUGrid.FirstVisibleColumn">FirstVisibleColumn</see>
    ''' value is 2 or greater, some part of the first column might still be visible. 
    ''' </remarks>    
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FirstVisibleColumn As Short Implements ISUGrid.FirstVisibleColumn
        Get
            Return m_firstVisibleColumn
        End Get
        Set(value As Short)
            ' Values below 1 are ignored and leave both the first and the last visible column as
            ' they were.
            If value < 1 Then
                Return
            End If

            m_firstVisibleColumn = value
            ' Moving picGrid left by the column's Left lines that column up with the container's
            ' left edge.
            picGrid.Left = Column(m_firstVisibleColumn).Left * -1

            ' columnPos is the right edge of the visible area in picGrid coordinates. Example: a
            ' column Left of 1500 puts picGrid.Left at -1500, and with a container 4000 wide
            ' columnPos is 5500.
            Dim columnPos As Single = picGrid.Left * -1 + fraContainer.Width

            If picGrid.Width > fraContainer.Width Then
                ' The scroll bar width is converted with ToTwips before it is taken off, so it is
                ' in the same units as columnPos.
                columnPos -= ControlsUtil.ToTwips(scrVertical.Width)
            End If

            ' Clamped so zzzColumnAtPoint is never given a negative position.
            If columnPos < 0 Then
                columnPos = 0
            End If

            ' m_visibleColumns is one-based and maps a position among the visible columns to a
            ' column number, so the position found at columnPos becomes a real column number.
            ' Example: if visible position 4 holds column 7, the last visible column is 7.
            m_lastVisibleColumn = m_visibleColumns.Item(zzzColumnAtPoint(columnPos))
        End Set
    End Property

#End Region

#Region "Properties Font"

    Public Overloads Property Font As Font
        Get
            Return MyBase.Font
        End Get
        Set(value As Font)
            ' The font is copied to the drawing surface and to both editors so typed text matches
            ' the displayed cells.
            MyBase.Font = value
            picGrid.Font = value
            mskEdit.Font = value
            ' The cast sends the assignment through Control.Font instead of any Font member
            ' declared on SUComboBox.
            CType(cmbEdit, Control).Font = value

            zzzRefresh()
        End Set
    End Property

#End Region

#Region "Properties Fonte"

    ''' <summary>
    ''' Property to the grid's font.
    ''' </summary>
    ''' <remarks>Returns or sets the font of the control.</remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <Obsolete("Utilizar [Font]"), VB6Translate("Font")>
    Public Property Fonte As System.Drawing.Font
        Get
            Return Font
        End Get
        Set
            ' Goes through Font, so the editors also change and the grid refreshes.
            Font = Value
        End Set
    End Property

#End Region

#Region "Properties ForeColor"

    ''' <summary>
    ''' Property to text color.
    ''' </summary>
    ''' <remarks>Returns or sets the foreground color of the control</remarks>
    Public Overloads Property ForeColor As Color
        Get
            Return MyBase.ForeColor
        End Get
        Set(value As Color)
            MyBase.ForeColor = value
            ' Only the drawing surface gets the new colour. The editors keep their own.
            picGrid.ForeColor = value
            zzzRefresh()
        End Set
    End Property

#End Region

#Region "Properties HasPopUpMenu"

    ''' <summary>
    ''' Property to enable pop up menu.
    ''' </summary>
    ''' <remarks>Returns or sets a value that determines
    ''' whether the PopupMenu event is displayed 
    ''' when the right mouse button is pressed.</remarks>
    <DefaultValue(False)>
    Public Property HasPopUpMenu As Boolean

#End Region

#Region "Properties HeadBackColor"

    ''' <summary>
    ''' Property to background color the grid's heading.
    ''' </summary>
    ''' <remarks>Returns or sets the background color used to display 
    ''' the grid's heading text</remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <Obsolete("Utilizar [HeaderBackColor]"), VB6Translate("HeaderBackColor")>
    Public Property HeadBackColor As Color
        Get
            Return HeaderBackColor
        End Get
        Set
            HeaderBackColor = Value
        End Set
    End Property

#End Region

#Region "Properties Header"

    ''' <summary>
    ''' Property that sets up grid's header.
    ''' </summary>
    ''' <remarks>Returns or sets the text of the grid title, which
    ''' is displayed either when the <see cref="SUGrid.HeaderVisible">HeaderVisible</see>
    ''' property is set to <b>true</b> or when fifth parameter from
    ''' <see cref="SUGrid.Layouts">Layouts</see> is conditional.</remarks>
    <DefaultValue("")>
    Public Property Header As String Implements ISUGrid.Header
        Get
            Return m_header
        End Get
        Set(value As String)
            m_header = value
            zzzRefresh()
        End Set
    End Property

#End Region

#Region "Properties HeaderAlign"

    ''' <summary>
    ''' Property to alignment of grid's header.
    ''' </summary>
    ''' <remarks>Returns or sets the style of alignment that the grid's header
    ''' text will use to display values.</remarks>
    <DefaultValue(SUGridAlignment.Center)>
    Public Property HeaderAlign As SUGridAlignment
        Get
            Return m_headerAlign
        End Get
        Set(value As SUGridAlignment)
            ' An unchanged value returns early to skip the redraw.
            If m_headerAlign = value Then
                Return
            End If

            m_headerAlign = value
            zzzDraw()
        End Set
    End Property

#End Region

#Region "Properties HeaderBackColor"

    ''' <summary>
    ''' Property to background color the grid's heading.
    ''' </summary>
    ''' <remarks>Returns or sets the background color used to display 
    ''' the grid's heading text</remarks>
    <DefaultValue(GetType(Color), "Control")>
    Public Property HeaderBackColor As Color Implements ISUGrid.HeaderBackColor
        Get
            Return m_headerBackColor
        End Get
        Set(value As Color)
            m_headerBackColor = value
            zzzRefresh()
        End Set
    End Property

#End Region

#Region "Properties HeaderFontStyle"

    ''' <summary>
    ''' Property to set the appearance of the grid's header.
    ''' </summary>
    ''' <remarks>Returns or sets the font that will be used to style the grid's 
    ''' <see cref="SUGrid.Header">Header</see>.
    ''' These styles can be combined provided the font is available.</remarks>
    <DefaultValue(SUGridFontStyle.None)>
    Public Property HeaderFontStyle As SUGridFontStyle
        Get
            Return m_headerFontStyle
        End Get
        Set(value As SUGridFontStyle)
            m_headerFontStyle = value
            ' Only the title is redrawn, because the style affects nothing else.
            zzzDrawTitle()
        End Set
    End Property

#End Region

#Region "Properties HeaderForeColor"

    ''' <summary>
    ''' Property to set the text color of the grid's header.
    ''' </summary>
    ''' <remarks>Returns or sets the color used to display the grid's heading text.</remarks>
    <DefaultValue(GetType(Color), "ControlText")>
    Public Property HeaderForeColor As Color Implements ISUGrid.HeaderForeColor

#End Region

#Region "Properties HeaderVisible"

    ''' <summary>
    ''' Property to visibility the grid's heading.
    ''' </summary>
    ''' <remarks>Returns or sets a value indicating whether the grid's heading row
    ''' will be visible.</remarks>
    <DefaultValue(True)>
    Public Property HeaderVisible As Boolean Implements ISUGrid.HeaderVisible
        Get
            Return m_headerVisible
        End Get
        Set(value As Boolean)
            ' An unchanged value returns early to skip the refresh.
            If m_headerVisible = value Then
                Return
            End If

            m_headerVisible = value
            zzzRefresh()
        End Set
    End Property

#End Region

#Region "Properties HeadFontStyle"

    ''' <summary>
    ''' Property to set the appearance of the grid's header.
    ''' </summary>
    ''' <remarks>Returns or sets the font style of the grid's header.</remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <Obsolete("Utilizar [HeaderFontStyle]"), VB6Translate("HeaderFontStyle")>
    Public Property HeadFontStyle As SUGridFontStyle
        Get
            Return HeaderFontStyle
        End Get
        Set
            HeaderFontStyle = Value
        End Set
    End Property

#End Region

#Region "Properties HeadForeColor"

    ''' <summary>
    ''' Property to set the text color of the grid's header.
    ''' </summary>
    ''' <remarks>Returns or sets the color used to display the grid's heading text.</remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <Obsolete("Utilizar [HeaderForeColor]"), VB6Translate("HeaderForeColor")>
    Public Property HeadForeColor As Color
        Get
            Return HeaderForeColor
        End Get
        Set
            HeaderForeColor = Value
        End Set
    End Property

#End Region

#Region "Properties Headings"

    ''' <summary>
    ''' Property to visibility the grid's heading.
    ''' </summary>
    ''' <remarks>Returns or sets a value indicating whether the grid's heading row
    ''' will be visible.</remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <Obsolete("Utilizar [HeaderVisible]"), VB6Translate("HeaderVisible")>
    Public Property Headings As Boolean
        Get
            Return HeaderVisible
        End Get
        Set
            ' Goes through HeaderVisible, so an unchanged value skips the refresh.
            HeaderVisible = Value
        End Set
    End Property

#End Region

#Region "Properties HorzScrollBar"

    ''' <summary>
    ''' Property to set the display of the horizontal scroll bar
    ''' </summary>
    ''' <remarks>Returns or sets the display of the horizontal scroll bar.</remarks>
    <DefaultValue(SUGridScrollBar.Automatic)>
    Public Property HorzScrollBar As SUGridScrollBar
        Get
            Return m_horzScrollBar
        End Get
        Set(value As SUGridScrollBar)
            ' An unchanged value returns early to skip the refresh.
            If m_horzScrollBar = value Then
                Return
            End If

            m_horzScrollBar = value
            zzzRefresh()
        End Set
    End Property

#End Region

#Region "Properties InactiveBackColor"

    ''' <summary>
    ''' Propert to set background color of the grid's inactive cells.
    ''' </summary>
    ''' <remarks>Returns or sets the background color that will be used 
    ''' to display inactive cells in grid.</remarks>
    <DefaultValue(GetType(Color), "Control")>
    Public Property InactiveBackColor As Color
        Get
            Return m_inactiveBackColor
        End Get
        Set(value As Color)
            m_inactiveBackColor = value
            ' Only the title and the column headers are redrawn for the inactive colours.
            zzzDrawTitle()
            zzzDrawHeaders()
        End Set
    End Property

#End Region

#Region "Properties InactiveForeColor"

    ''' <summary>
    ''' Property to set color of the grid's inactive cells.
    ''' </summary>
    ''' <remarks>Returns or sets the foreground color used to display
    ''' inactive cells in grid.</remarks>
    <DefaultValue(GetType(Color), "ControlText")>
    Public Property InactiveForeColor As Color
        Get
            Return m_inactiveForeColor
        End Get
        Set(value As Color)
            ' Only the title and the column headers are redrawn for the inactive colours.
            m_inactiveForeColor = value
            zzzDrawTitle()
            zzzDrawHeaders()
        End Set
    End Property

#End Region

#Region "Properties IncluirLinhaVaziaAoEntrar"

    ''' <summary>
    ''' Property to insert an empty row in the grid when
    ''' the first field from focus.
    ''' </summary>
    ''' <remarks>Sets or returns if add a empty row to enter.</remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <Obsolete("Utilizar [InsertEmptyRowOnEnter]"), VB6Translate("InsertEmptyRowOnEnter")>
    Public Property IncluirLinhaVaziaAoEntrar As Boolean
        Get
            Return InsertEmptyRowOnEnter
        End Get
        Set
            InsertEmptyRowOnEnter = Value
        End Set
    End Property

#End Region

#Region "Properties InsertEmptyRowOnEnter"

    ''' <summary>
    ''' Property to insert an empty row in the grid when
    ''' the first field from focus.
    ''' </summary>
    ''' <remarks>Sets or returns if add a empty row to enter.</remarks>
    <DefaultValue(False)>
    Public Property InsertEmptyRowOnEnter As Boolean Implements ISUGrid.InsertEmptyRowOnEnter

#End Region

#Region "Properties LastVisibleColumn"

    ''' <summary>
    ''' Property to set last visible column in grid
    ''' </summary>
    ''' <remarks>Sets or returns the last visible column on grid
    ''' <b>Only read during design mode</b></remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property LastVisibleColumn As Short
        Get
            Return m_lastVisibleColumn
        End Get
        Set(value As Short)
            ' The first visible column, or any column past the last visible one, is ignored with
            ' no change.
            If value <= m_visibleColumns(1) OrElse value > m_visibleColumns(m_visibleColumns.Count) Then
                Return
            End If

            ' looking for the last visible column index starting with the visible column index and
            ' testing if the width of the visible containers is equal to the width of the grid

            Dim index As Short = zzzVisibleColumnIndex(value)
            ' The search starts from the requested column's own width and adds columns to its
            ' left, one visible position at a time.
            Dim totalSize As Single = zzzVisibleColumn(index).VirtualWidth

            Do
                index -= 1S
                totalSize += zzzVisibleColumn(index).VirtualWidth
                ' Once the sum is wider than the container, the column just added would not fit,
                ' so the index steps back to the last column that fits. Example: with a container
                ' 3000 wide and widths 1000, 1200 and 1500 at positions 2, 3 and 4, a request for
                ' position 4 gives 1500, then 2700, then 3700, so position 3 becomes the first
                ' column.
                If totalSize > fraContainer.Width Then
                    index += 1S
                    Exit Do
                ElseIf totalSize = fraContainer.Width OrElse index = 1S Then
                    Exit Do
                End If
            Loop

            ' FirstVisibleColumn recalculates m_lastVisibleColumn from the container width, so the
            ' stored last column can differ from the value that was requested.
            FirstVisibleColumn = m_visibleColumns.Item(index)
        End Set
    End Property

#End Region

#Region "Properties LayoutFormatacaoNumerica"

    ''' <summary>
    ''' Property to change the number format of numeric columns.
    ''' </summary>
    ''' <remarks>Sets or returns the global decimal format for numeric columns.</remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <Obsolete("Utilizar [NumberFormat]"), VB6Translate("NumberFormat")>
    Public Property LayoutFormatacaoNumerica As SUGridNumberFormat
        Get
            Return NumberFormat
        End Get
        Set(value As SUGridNumberFormat)
            NumberFormat = value
        End Set
    End Property

#End Region

#Region "Properties LayoutIndex"

    ''' <summary>
    ''' Property to active layout index.
    ''' </summary>
    ''' <remarks>Sets and returns the index of the active layout.</remarks>
    <DefaultValue(1)>
    Public Property LayoutIndex As Integer Implements ISUGrid.LayoutIndex
        Get
            Return m_layoutIndex
        End Get
        Set(value As Integer)
            ' The cached layout is cleared before the index changes, so ActiveLayout resolves the
            ' new index instead of returning the old layout.
            m_activeLayout = Nothing
            m_layoutIndex = value

            ' The index is kept even when no layout matches it, but the grid is not redrawn.
            If ActiveLayout Is Nothing Then
                Return
            End If

            zzzDraw()
        End Set
    End Property

#End Region

#Region "Properties Layouts"

    ''' <summary>
    ''' Property with collection wich stores layouts to grid.
    ''' </summary>
    ''' <remarks>Returns a collection wich stores layouts to grid.</remarks>
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    <ParenthesizePropertyName(True)>
    Public ReadOnly Property Layouts As OneIndexedList(Of SUGridLayout)
        Get
            Return m_layouts
        End Get
    End Property

#End Region

#Region "Properties LeftColum"

    ''' <summary>
    ''' Property to first visible column.
    ''' </summary>
    ''' <remarks>Sets or return the first visible column in grid.</remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <Obsolete("Utilizar [FirstVisibleColumn]"), VB6Translate("FirstVisibleColumn")>
    Public Property LeftColumn As Short
        Get
            Return FirstVisibleColumn
        End Get
        Set
            ' Goes through FirstVisibleColumn, so values below 1 are ignored here too.
            FirstVisibleColumn = Value
        End Set
    End Property

#End Region

#Region "Properties LineInsertType"

    ''' <summary>
    ''' Property to set how will be inserted lines in grid.
    ''' </summary>
    ''' <remarks>Sets or returns how will be inserted lines in grid</remarks>
    <DefaultValue(SUGridLineInsertType.TabOnly)>
    Public Property LineInsertType As SUGridLineInsertType Implements ISUGrid.LineInsertType

#End Region

#Region "Properties LineSelector"

    ''' <summary>
    ''' Property to hide pointer in grid.
    ''' </summary>
    ''' <remarks>Sets or returns if the pointer is hide or not.</remarks>
    <DefaultValue(False)>
    Public Property LineSelector As Boolean
        Get
            Return m_lineSelector
        End Get
        Set
            m_lineSelector = Value
            zzzDraw()
        End Set
    End Property

#End Region

#Region "Properties LinesPerRow"

    ''' <summary>
    ''' Property to set many line each row can contain in grid.
    ''' </summary>
    ''' <remarks>Sets and returns the number of lines that each row in the grid can contain.</remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property LinesPerRow As Single
        Get
            Return ActiveLayout.LinesPerRow
        End Get
        Set
            ' Values below 1 are ignored.
            If Value < 1 Then
                Return
            End If

            ' The value is stored on the active layout, so it changes when LayoutIndex selects
            ' another layout.
            ActiveLayout.LinesPerRow = Value
            zzzRefresh()
        End Set
    End Property

#End Region

#Region "Properties Mark"

    ''' <summary>
    ''' Property to get mode of selection in grid.
    ''' </summary>
    ''' <remarks>Returns the mode of selection in grid wich is both cell or row.</remarks>
    <DefaultValue(SUGridMarqueeStyle.Row)>
    Public Property MarqueeStyle As SUGridMarqueeStyle Implements ISUGrid.MarqueeStyle

#End Region

#Region "Properties Menus"

    ''' <summary>
    ''' Menus in grid.
    ''' </summary>
    ''' <param name="Index">Index of menu to be set/get.</param>
    ''' <remarks>Sets or returns a menu caption.</remarks>
    Public Property MenuCaption(Index As Short) As String
        Get
            ' Menus is a zero-based List, unlike Layouts and the visible column list, which are
            ' one-based.
            Return Me.Menus.Item(Index).Caption
        End Get
        Set(value As String)
            Me.Menus.Item(Index).Caption = value
        End Set
    End Property

    ''' <summary>
    ''' Quantity of menus in grid.
    ''' </summary>
    ''' <remarks>Sets or returns the number of menus in a grid..</remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property MenuCount As Short
        Get
            ' CShort throws OverflowException if the list ever holds more than 32767 menus.
            Return CShort(Menus.Count)
        End Get
    End Property

    ''' <summary>
    ''' Menus in grid.
    ''' </summary>
    ''' <param name="Index">Index of menu to be set/get.</param>
    ''' <remarks>Sets or returns a menu enabled.</remarks>
    Public Property MenuEnabled(Index As Short) As Boolean
        Get
            ' The menu item must convert to ToolStripMenuItem, or CType throws
            ' InvalidCastException.
            Return CType(Me.Menus.Item(Index), ToolStripMenuItem).Enabled
        End Get
        Set(value As Boolean)
            ' The menu item must convert to ToolStripMenuItem, or CType throws
            ' InvalidCastException.
            CType(Me.Menus.Item(Index), ToolStripMenuItem).Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' Menus in grid.
    ''' </summary>
    ''' <param name="Index">Index of menu to be set/get.</param>
    ''' <remarks>Sets or returns a menu help context id.</remarks>
    Public Property MenuHelpContextId(Index As Short) As Integer
        Get
            Return Me.Menus(Index).HelpContextID
        End Get
        Set(value As Integer)
            Me.Menus(Index).HelpContextID = value
        End Set
    End Property

    ''' <summary>
    ''' Quantity of menus in grid.
    ''' </summary>
    ''' <remarks>Sets or returns the number of menus in a grid..</remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <Obsolete("Utilizar [MenuCount]"), VB6Translate("MenuCount")>
    Public ReadOnly Property MenuNumItens As Short
        Get
            Return Me.MenuCount
        End Get
    End Property

    ''' <summary>
    ''' Menus in grid.
    ''' </summary>
    ''' <remarks>Sets or returns the number of menus in a grid..</remarks>
    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    <ParenthesizePropertyName(True)> _
    Public ReadOnly Property Menus As List(Of VB6Menu)
        Get
            Return Me.m_menus
        End Get
    End Property

    ''' <summary>
    ''' Menus in grid.
    ''' </summary>
    ''' <param name="Index">Index of menu to be set/get.</param>
    ''' <remarks>Sets or returns a menu visible.</remarks>
    Public Property MenuVisible(Index As Short) As Boolean
        Get
            Return Me.Menus(Index).Visible
        End Get
        Set(value As Boolean)
            Me.Menus(Index).Visible = value
        End Set
    End Property

#End Region

#Region "Properties Modified"

    ''' <summary>
    ''' Property to get if edition was modified.
    ''' </summary>
    ''' <remarks>Sets or returns the value indicating whether the content of the current cell has been changed.
    ''' <b>Only read in runtime mode.</b></remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Modified As Boolean
        Get
            ' True only while the editor is on the cell that was recorded and its text differs
            ' from the text saved for that cell.
            Return m_modifiedCol = ColumnIndex AndAlso m_modifiedRow = RowIndex AndAlso mskEdit.Text <> m_modifiedVal
        End Get
        Set
            ' Only False on the recorded cell has an effect: it puts the saved text back into the
            ' editor. True, or any other cell, is ignored.
            If Value OrElse m_modifiedCol <> ColumnIndex OrElse m_modifiedRow <> RowIndex Then
                Return
            End If

            mskEdit.Text = m_modifiedVal
        End Set
    End Property

#End Region

#Region "Properties NumberFormat"

    ''' <summary>
    ''' Property to set the number format of numeric columns.
    ''' </summary>
    ''' <remarks>Sets or returns the current numeric format</remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property NumberFormat As SUGridNumberFormat Implements ISUGrid.NumberFormat
        Get
            Return ActiveLayout.NumberFormat
        End Get
        Set
            ' The format is stored per layout, not on the grid.
            ActiveLayout.NumberFormat = Value
        End Set
    End Property

#End Region

#Region "Properties PageSize, PaginatorDataLength and PageIndex"

    ''' <summary>
    ''' Property to set page size from grid
    ''' </summary>
    ''' <remarks>Sets or returns page size attribute for grid.</remarks>
    Public Property PaginatorDataLength As Integer Implements ISUGrid.PaginatorDataLength

    ''' <summary>
    ''' Property to set index to page.
    ''' </summary>
    ''' <remarks>Sets or returns the PageIndex property.</remarks>
    Public Property PageIndex As Integer Implements ISUGrid.PageIndex

    ''' <summary>
    ''' Property to set size of page.
    ''' </summary>
    ''' <remarks>Sets or returns the PageSize property.</remarks>
    Public Property PageSize As Integer Implements ISUGrid.PageSize

#End Region

#Region "Properties Parent"

    ''' <summary>
    ''' Property to get parent of control.
    ''' </summary>
    ''' <remarks>Returns the control's parent</remarks>
    ''' <seealso cref="Control.Parent"/>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property Parent() As Object
        Get
            Return MyBase.Parent
        End Get
    End Property

#End Region

#Region "Properties Point"

    ''' <summary>
    ''' Property to get X coordinate of grid.
    ''' </summary>
    ''' <remarks>Sets or returns the X coordinate of the grid.</remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property PointX As Single

    ''' <summary>
    ''' Property to get Y coordinate of grid.
    ''' </summary>
    ''' <remarks>Sets or returns the Y coordinate of the grid.</remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property PointY As Single

#End Region

#Region "Properties Recordset"

    ''' <summary>
    ''' Property to get the dataset from grid.
    ''' </summary>
    ''' <remarks>Sets and returns the DAORecordset associated with
    ''' the Grid, a <b>ADODB.Recordset</b> or null.</remarks>
    <DefaultValue(CStr(Nothing))>
    Public Property Recordset As DAORecordset
        Get
            Return m_recordset
        End Get
        Set(value As DAORecordset)
            ' The current recordset is always closed first, even when the same one is assigned
            ' again.
            zzzCloseRecordset()

            ' Assigning Nothing leaves the grid empty and cleared.
            If value Is Nothing Then
                m_recordset = Nothing

                Clear()
            Else
                zzzBuildRecordset(value)
            End If
        End Set
    End Property

#End Region

#Region "Properties RecordSource"

    ''' <summary>
    ''' Property to set data source.
    ''' </summary>
    ''' <remarks>Sets or returns the data source for the Grid.
    ''' This property is ignored if either set or returned at
    ''' design time or if DataMode is set to SUGridDataMode.None or
    ''' SUGridDataMode.Write.</remarks>
    <DefaultValue("")>
    Public Property RecordSource As String
        Get
            Return m_recordSource
        End Get
        Set(value As String)
            m_recordSource = value
            zzzRebind()
        End Set
    End Property

#End Region

#Region "Properties ReferenceRow"

    ''' <summary>
    ''' Property to set reference rows.
    ''' </summary>
    ''' <remarks>Sets or returns the reference row, the first row in grid visible.</remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ReferenceRow As Integer Implements ISUGrid.ReferenceRow

#End Region

#Region "Properties RefreshColumn"

    ''' <summary>
    ''' Property refreshes one column in grid.
    ''' </summary>
    ''' <remarks>Refreshes the data in a column of the grid</remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public WriteOnly Property RefreshColumn As Short Implements ISUGrid.RefreshColumn
        Set(value As Short)
            ' Zero stands for the current column.
            If value = 0 Then
                value = CShort(ColumnIndex)
            End If

            ' Only the rows from TopRow to BottomRow are refreshed. Unbound grids fetch their data
            ' again and bound grids reread it.
            For gridRow As Integer = TopRow To BottomRow
                If DataMode = SUGridDataMode.None Then
                    zzzFetchData(gridRow, value)
                Else
                    zzzRefreshBound(gridRow, value)
                End If
            Next

            ' The column is drawn once, after all of its rows have been refreshed.
            zzzDrawColumn(value)
        End Set
    End Property

#End Region

#Region "Properties RefreshRow"

    ''' <summary>
    ''' Property to reload a row data in grid.
    ''' </summary>
    ''' <remarks>Reloads the data in a row of the grid.</remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public WriteOnly Property RefreshRow As Integer
        Set
            zzzRefreshRow(Value)
        End Set
    End Property

#End Region

#Region "Properties RemoveEmptyRowOnExit"

    ''' <summary>
    ''' Property to enable the delete row event to be fired
    ''' by cancel a insertion. 
    ''' </summary>
    ''' <remarks>Sets or returns a value to auto delete a
    ''' empty inserted line.</remarks>
    <DefaultValue(False)>
    Public Property RemoveEmptyRowOnExit As Boolean Implements ISUGrid.RemoveEmptyRowOnExit
#End Region

#Region "Properties RightColum"

    ''' <summary>
    ''' Property to set last visible column in grid.
    ''' </summary>
    ''' <remarks>Sets or returns the last visible column of the grid.</remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <Obsolete("Utilizar [LastVisibleColumn]"), VB6Translate("LastVisibleColumn")>
    Public Property RightColumn As Short
        Get
            Return LastVisibleColumn
        End Get
        Set
            ' Goes through LastVisibleColumn, so the same range check and column search apply.
            LastVisibleColumn = Value
        End Set
    End Property

#End Region

#Region "Properties Row"

    ''' <summary>
    ''' Property to get current row.
    ''' </summary>
    ''' <remarks>Returns the index of the row.</remarks>
    Private Property Row As Integer
        Get
            Return m_row
        End Get
        Set(value As Integer)
            m_row = value
        End Set
    End Property

#End Region

#Region "Properties RowAtPoint"

    ''' <summary>
    ''' Property to get row from point.
    ''' </summary>
    ''' <remarks>Returns the index of the row at the specified coordinates.</remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property RowAtPoint() As Integer
        Get
            ' The -1 makes the first displayed row map to TopRow. Example: the third displayed row
            ' with TopRow 20 gives row 22.
            Return zzzRowOnPoint(PointY) + TopRow - 1
        End Get
    End Property

#End Region

#Region "Properties RowIndex"

    ''' <summary>
    ''' Property to set current row.
    ''' </summary>
    ''' <remarks>Sets or returns the current row.
    ''' <b>Can't set during Write events.</b></remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property RowIndex As Integer Implements ISUGrid.RowIndex
        Get
            Return Row
        End Get
        Set(value As Integer)
            ' Moves are refused while a row insert or delete event is running, so those handlers
            ' cannot move the current row.
            If m_executingEvent = EventType.eRowInsert OrElse m_executingEvent = EventType.eRowDelete Then
                Return
            End If

            ' The current column is kept, so only the row changes.
            zzzSetCurrentCell(value, CShort(ColumnIndex))
        End Set
    End Property

#End Region

#Region "Properties Rows"

    ''' <summary>
    ''' Property to get quantity of rows in grid.
    ''' </summary>
    ''' <remarks>Sets or returns a value indicating the number of Recordsets in the grid.
    ''' <b>Only read in runtime mode.</b></remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Rows As Integer Implements ISUGrid.Rows
        Get
            Return m_rows
        End Get
        Set(value As Integer)
            ' Linked to a data source but without a recordset, the row count cannot be changed and
            ' the assignment is ignored.
            If DataMode = SUGridDataMode.Linked AndAlso m_recordset Is Nothing Then
                Return
            End If

            m_rows = value

            ' A count of zero drops the recordset, clears the grid and resets m_keepValue, then
            ' returns before any scrolling or drawing.
            If m_rows = 0 Then
                m_recordset = Nothing
                Clear()
                m_keepValue = False

                Return
            End If

            ' The current row and the edited row are pulled back to the new count so neither
            ' points past the last row. Row is set directly, without going through
            ' zzzSetCurrentCell.
            If RowIndex > value Then
                Row = value
            End If

            If m_editedRow > value Then
                m_editedRow = m_rows
            End If

            ' The top row is captured before the scroll bar and the drawing are updated, so the
            ' choice below compares against the top row as it was when the count changed.
            Dim topRowTemp As Integer = TopRow

            zzzHandleVScroll()
            zzzEnableDraw()
            zzzDraw()

            ' While a recordset is being built, the view always starts at row 1.
            If m_buildingRecordset Then
                topRowTemp = 1
            ElseIf TopRow = 0 OrElse m_visibleRows >= value OrElse topRowTemp = 0 Then
                topRowTemp = 1
            ElseIf BottomRow <= value AndAlso Editable Then
                ' In an editable grid whose bottom row lies within the new count, the view scrolls
                ' so the last row sits at the bottom. Example: 50 rows with 10 visible gives a top
                ' row of 41.
                topRowTemp = value - m_visibleRows + 1
            Else
                topRowTemp = TopRow
            End If

            ' The flag is raised before TopRow is assigned, so the assignment finds it already
            ' set.
            m_refreshData = True

            TopRow = topRowTemp
        End Set
    End Property

#End Region

#Region "Properties SelectedBackColor"

    ''' <summary>
    ''' Property to background color selected row.
    ''' </summary>
    ''' <remarks>Sets or returns the background color used to display the selected row.</remarks>
    <DefaultValue(GetType(Color), "Highlight")>
    Public Property SelectedBackColor As Color Implements ISUGrid.SelectedBackColor

#End Region

#Region "Properties SelectedForeColor"

    ''' <summary>
    ''' Property to text color selected row.
    ''' </summary>
    ''' <remarks>Sets or returns the foreground color used to display the selected row.</remarks>
    <DefaultValue(GetType(Color), "HighlightText")>
    Public Property SelectedForeColor As Color Implements ISUGrid.SelectedForeColor

#End Region

#Region "Properties SeletorLinhas"

    ''' <summary>
    ''' Property to hide pointer in grid.
    ''' </summary>
    ''' <remarks>Sets or returns if the pointer is hide or not.</remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <Obsolete("Utilizar [LineSelector]"), VB6Translate("LineSelector")>
    Public Property SeletorLinhas As Boolean
        Get
            Return LineSelector
        End Get
        Set
            LineSelector = Value
        End Set
    End Property

#End Region

#Region "Properties Sorted"

    ''' <summary>
    ''' Property to enable sort in grid.
    ''' </summary>
    ''' <remarks>Sets or returns enable sort in grid.</remarks>
    <DefaultValue(False)>
    Public Property Sorted As Boolean

#End Region

#Region "Properties Style"

    ''' <summary>
    ''' <para>Returns or sets the style of the grid. The style 
    ''' can be either Normal (0) which cause that grid tries to imitate 
    ''' the appearance of a typical spreadsheet - no included borders 
    ''' and a white background - or 3D (1) causing the grid to 
    ''' appear with its usual user interface.</para>
    ''' </summary>
    <DefaultValue(SUGridStyle.Normal)>
    Public Property Style As SUGridStyle
        Get
            Return m_style
        End Get
        Set(value As SUGridStyle)
            ' An unchanged style returns early, so column colours set by other code are not
            ' overwritten.
            If m_style = value Then
                Return
            End If

            m_style = value
            Dim columnBackColor As System.Drawing.Color, columnForeColor As System.Drawing.Color

            ' Normal uses the system control colours, and any other style uses the grid's own
            ' colours. Either way every column of the active layout is recoloured, while other
            ' layouts keep their colours.
            If value = SUGridStyle.Normal Then
                columnBackColor = System.Drawing.SystemColors.Control
                columnForeColor = System.Drawing.SystemColors.ControlText
            Else
                columnBackColor = Me.BackColor
                columnForeColor = Me.ForeColor
            End If

            For Each layoutColumn As SUGridColumn In ActiveLayout.Columns
                layoutColumn.BackColor = columnBackColor
                layoutColumn.ForeColor = columnForeColor
            Next

            zzzDraw()
        End Set
    End Property

#End Region

#Region "Properties TemPopUpMenu"

    ''' <summary>
    ''' Property to enable pop up menu.
    ''' </summary>
    ''' <remarks>Returns or sets a value that determines
    ''' whether the PopupMenu event is displayed 
    ''' when the right mouse button is pressed.</remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <Obsolete("Utilizar [HasPopUpMenu]"), VB6Translate("HasPopUpMenu")>
    Public Property TemPopUpMenu As Boolean
        Get
            Return HasPopUpMenu
        End Get
        Set
            HasPopUpMenu = Value
        End Set
    End Property

#End Region

#Region "Properties Text"

    ''' <summary>
    ''' Property to the contents of grid.
    ''' </summary>
    ''' <remarks>Consult <b>MSDN</b> for more information.
    ''' Sets a value to a current grid cell using Column and Row properties to identify the cell.
    ''' If the content was modified during runtime then the 
    ''' <see cref="SUGrid.Modified">Modified</see> property
    ''' is set to <b>True</b> and the 
    ''' <see cref="SUGrid.ValueChanged">ValueChanged</see> event occurs.</remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads Property Text As String Implements ISUControl.Text
        Get
            If mskEdit.Visible Then
                ' the modified value allows to get the unformatted value
                Return mskEdit.Text
            Else
                ' the Column.Text property returns formatted values
                Return Me.ColumnText(CShort(ColumnIndex))
            End If
        End Get
        Set(value As String)
            ' Text can only be written while the editor is shown. Otherwise the assignment is
            ' dropped and the cell value stays the same.
            If Not mskEdit.Visible Then
                Return
            End If

            mskEdit.Text = value
        End Set
    End Property

#End Region

#Region "Properties TipoInsereLinha"

    ''' <summary>
    ''' Property to set how will be inserted lines in grid.
    ''' </summary>
    ''' <remarks>Sets or returns how will be inserted lines in grid</remarks>

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <Obsolete("Utilizar [LineInsertType]"), VB6Translate("LineInsertType")>
    Public Property TipoInsereLinha As SUGridLineInsertType
        Get
            Return LineInsertType
        End Get
        Set
            LineInsertType = Value
        End Set
    End Property

#End Region

#Region "Properties Titulo"

    ''' <summary>
    ''' Property to set the title in grid.
    ''' </summary>
    ''' <remarks>Sets or returns the title of the grid</remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <Obsolete("Utilizar [Header]"), VB6Translate("Header")>
    Public Property Titulo As String
        Get
            Return Header
        End Get
        Set
            Header = Value
        End Set
    End Property

#End Region

End Class
