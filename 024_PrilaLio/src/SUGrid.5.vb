' Gives the grid its scrolling position, forwards the VList settings of one chosen column,
' implements its ISUControl and ISUGrid members, and offers clearing, refreshing and a popup menu.
' Moving TopRow keeps the cell text buffer m_buffer in step with the screen. The buffer is indexed
' by visible slot, which is the row minus the top row plus one. Rows still on screen move to their
' new slot, and rows newly shown are blanked and fetched again, unless m_refreshData asks for a
' full reload. Each protected On method raises its event either through a named dispatcher or with
' RaiseEvent, as zzzUseDispatcher chooses. Popup items live in Menus, are copied into mnuPopUp
' each time the menu is shown, and a click is reported by the item's position in Menus.
Option Strict On
Option Explicit On
Imports System.ComponentModel
Imports VBLibrary
Imports VBLibrary.Events
Imports VBLibrary.VB6Support

Partial Public Class SUGrid
	Inherits SUUserControl
	Implements ISUGrid

#Region "Public Properties"

	''' <summary>
	''' The getter returns the stored top row; the setter also recomputes BottomRow, moves the
	''' vertical scrollbar and redraws. BottomRow is the top plus the visible rows minus one, capped
	''' at Rows: with 5 visible rows and 20 rows, a top of 18 gives a bottom of 20.
	''' </summary>
	<Browsable(False)>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Property TopRow() As Integer
		Get
			Return (m_topRow)
		End Get
		Set(ByVal NewIndex As Integer)
			Dim cont As Integer
			Dim rowsToErase As New OneIndexedList(Of Integer)
			Dim oldBottom As Integer
			Dim oldTop As Integer
			' The old top and bottom are kept so the loops below can tell which rows were already
			' on screen and where their text sat in m_buffer.
			oldBottom = Me.BottomRow
			oldTop = m_topRow
			' Atualiza a linha do topo
			m_topRow = NewIndex
			' Linhas visíveis não mudam
			Me.BottomRow = m_topRow + m_visibleRows - 1
			' Se estourou o número de linhas totais, ajusta
			If Me.BottomRow > Me.Rows Then
				Me.BottomRow = Me.Rows
			End If
			' Muda a scrollbar
			If m_vertScrollBarVisible Then
				' m_dontScroll is True only while Value is assigned here, so scroll handling can
				' tell this change apart from other changes of the scrollbar.
				m_dontScroll = True
				' A top beyond the scrollbar's Maximum pins it at Maximum, and a NewIndex of 0
				' leaves the scrollbar where it was.
				If NewIndex > scrVertical.Maximum Then
					scrVertical.Value = scrVertical.Maximum
				ElseIf NewIndex <> 0 Then
					scrVertical.Value = NewIndex
				End If
				m_dontScroll = False
			End If
			' Recarrega os dados e redesenha tudo
			If m_refreshData Then
				' With m_refreshData set, the whole buffer is reloaded and the body redrawn
				' instead of reusing rows; this path leaves before OnTopRowChange, so TopRowChange
				' is not raised on it.
				zzzRefreshDataBuffer(0)
				zzzDrawBody()
				zzzRefreshEdit()
				Exit Property
			End If
			' Se TopRow > OldTopRow: scroll para baixo
			If m_topRow > oldTop Then
				' Example: old top 10, new top 12, 5 visible rows. Rows 12 to 14 were shown and
				' move from old slots 3 to 5 into new slots 1 to 3, while rows 15 and 16 are
				' queued in rowsToErase. Walking upward means each old slot is read before a later
				' step writes into it: slot 3 feeds slot 1 before slot 5 feeds slot 3.
				For cont = m_topRow To Me.BottomRow
					' Se a linha já era apresentada, movimenta o buffer
					If cont >= oldTop AndAlso cont <= oldBottom Then
						zzzMoveRowData(cont - m_topRow + 1, cont - oldTop + 1)
					Else
						' Se ainda não era apresentada, dever ser re-acessada
						rowsToErase.Add(cont)
					End If
				Next
			Else
				' Se TopRow < OldTopRow: scroll para cima
				For cont = Me.BottomRow To m_topRow Step -1
					' Se a linha já era apresentada, movimenta o buffer
					If cont >= oldTop AndAlso cont <= oldBottom Then
						zzzMoveRowData(cont - m_topRow + 1, cont - oldTop + 1)
					Else
						' Se ainda não era apresentada, dever ser re-acessada
						rowsToErase.Add(cont)
					End If
				Next
			End If
			' Re-desenha as linhas que estavam fora do escopo do Top/BottomRow atual
			For cont = 1 To rowsToErase.Count
				Dim auxRow As Integer
				auxRow = rowsToErase.Item(cont)
				For j As Integer = 1 To m_buffer.Columns
					m_buffer.Item(auxRow - m_topRow + 1, j) = String.Empty
				Next
				zzzRefreshRow(auxRow)
			Next
			' Re-desenha as linhas restantes para serem apagadas
			If m_topRow + m_visibleRows - 1 > Me.Rows Then
				' When the window runs past the last row, the slots after BottomRow are blanked.
				' Example: 20 rows, 5 visible, top 18 gives BottomRow 20, so slots 4 and 5 are
				' cleared.
				For cont = Me.BottomRow - m_topRow + 2 To m_visibleRows
					' The start slot drops to zero or below when the top row lies more than one
					' past the last row; those slots are skipped.
					If cont >= 1 Then
						For j As Integer = 1 To m_buffer.Columns
							m_buffer.Item(cont, j) = String.Empty
						Next
					End If
				Next
			End If
			' The body is drawn and TopRowChange raised only after the buffer matches the new
			' window.
			zzzDrawBody()
			OnTopRowChange()
		End Set
	End Property

	''' <summary>
	''' Obsolete alias that reads and writes UserLayout.
	''' </summary>
	<Browsable(False)>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<EditorBrowsable(EditorBrowsableState.Never)>
	<Obsolete("Utilizar [UserLayout]")>
	<VB6Translate("UserLayout", VB6WarningID.None)>
	Public Property UsaLayOutUsuario() As Boolean
		Get
			Return (Me.UserLayout)
		End Get
		Set(ByVal value As Boolean)
			Me.UserLayout = value
		End Set
	End Property

	<DefaultValue(True)>
	Public Property UserLayout As Boolean Implements ISUGrid.UserLayout
		Set(ByVal value As Boolean)
			_UserLayout = value
		End Set
		Get
			Return _UserLayout
		End Get
	End Property

	''' <summary>
	''' Reads and writes ColumnValidateWithClick for the given column index.
	''' </summary>
	Public Property ValidaSaidaComClick(ByVal Index As Short) As Boolean
		Get
			Return (Me.ColumnValidateWithClick(Index))
		End Get
		Set(ByVal value As Boolean)
			Me.ColumnValidateWithClick(Index) = value
		End Set
	End Property

	<DefaultValue(SUGridScrollBar.Automatic)>
	Public Property VertScrollBar() As SUGridScrollBar
		Get
			Return m_vertScrollBar
		End Get
		Set(ByVal value As SUGridScrollBar)
			Dim aux As Integer
			' Changing the scrollbar mode rebuilds the grid: the row count is saved, Clear resets
			' position and buffer, and Rows is set back. Cell contents and the current row are
			' therefore reset. Clear does that work only while Draw is True.
			m_vertScrollBar = value
			aux = Me.Rows
			Me.Clear()
			Me.Rows = aux
		End Set
	End Property

	''' <summary>
	''' Chooses the column that the VList properties below forward to. With 0, their getters return
	''' 0, an empty string or Nothing, and their setters do nothing.
	''' </summary>
	<Browsable(False)>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Property VListColumn() As Short Implements ISUGrid.VListColumn
		Get
			Return _VListColumn
		End Get
		Set(ByVal value As Short)
			_VListColumn = value
		End Set
	End Property

	<Browsable(False)>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Property VListCount() As Short Implements ISUGrid.VListCount
		Get
			If Me.VListColumn = 0 Then
				Return 0
			Else
				Return CType(Me.Column(Me.VListColumn).VListCount, Short)
			End If
		End Get
		Set(value As Short)
			If Me.VListColumn <> 0 Then
				Me.Column(Me.VListColumn).VListCount = value
			End If
		End Set
	End Property

	''' <summary>
	''' Item indexes are passed straight to the column. An Index of 0 reads as empty and is ignored
	''' on write, just like a VListColumn of 0.
	''' </summary>
	Public Property VListData(ByVal Index As Short) As String Implements ISUGrid.VListData
		Get
			If Me.VListColumn = 0 Then
				Return String.Empty
			ElseIf Index = 0 Then
				Return String.Empty
			Else
				Return Me.Column(Me.VListColumn).VListData(Index)
			End If
		End Get
		Set(value As String)
			If Me.VListColumn <> 0 Then
				If Index <> 0 Then
					Me.Column(Me.VListColumn).VListData(Index) = value
				End If
			End If
		End Set
	End Property

	<Browsable(False)>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Property VListDefault() As Short Implements ISUGrid.VListDefault
		Get
			If Me.VListColumn = 0 Then
				Return 0
			Else
				Return CType(Me.Column(Me.VListColumn).VListDefault, Short)
			End If
		End Get
		Set(value As Short)
			If Me.VListColumn <> 0 Then
				Me.Column(Me.VListColumn).VListDefault = value
			End If
		End Set
	End Property

	''' <summary>
	''' Same forwarding and zero rules as VListData, with Nothing as the empty result.
	''' </summary>
	Public Property VListPicture(ByVal Index As Short) As Image Implements ISUGrid.VListPicture
		Get
			If Me.VListColumn = 0 Then
				Return Nothing
			ElseIf Index = 0 Then
				Return Nothing
			Else
				Return (Me.Column(Me.VListColumn).VListPicture(Index))
			End If
		End Get
		Set(value As Image)
			If Me.VListColumn <> 0 Then
				If Index <> 0 Then
					Me.Column(Me.VListColumn).VListPicture(Index) = value
				End If
			End If
		End Set
	End Property

	<EditorBrowsable(EditorBrowsableState.Never)>
	<Browsable(False)>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Property VListStyle() As Short Implements ISUGrid.VListStyle
		Get
			If Me.VListColumn = 0 Then
				Return 0
			Else
				Return CType(Me.Column(Me.VListColumn).VListStyle, Short)
			End If
		End Get
		Set(value As Short)
			If Me.VListColumn <> 0 Then
				Me.Column(Me.VListColumn).VListStyle = value
			End If
		End Set
	End Property

	''' <summary>
	''' Same forwarding and zero rules as VListData, reading and writing VListText instead.
	''' </summary>
	Public Property VListText(ByVal Index As Short) As String Implements ISUGrid.VListText
		Get
			If Me.VListColumn = 0 Then
				Return String.Empty
			ElseIf Index = 0 Then
				Return String.Empty
			Else
				Return Me.Column(Me.VListColumn).VListText(Index)
			End If
		End Get
		Set(value As String)
			If Me.VListColumn <> 0 Then
				If Index <> 0 Then
					Me.Column(Me.VListColumn).VListText(Index) = value
				End If
			End If
		End Set
	End Property

#End Region

#Region "Interface ISUControl"

	''' <summary>
	''' The ISUControl members are explicit implementations that go straight to the control's own
	''' Enabled, Name, Tag and Visible.
	''' </summary>
	Private Property ISUControl_Enabled() As Boolean Implements ISUControl.Enabled
		Get
			Return MyBase.Enabled
		End Get
		Set(ByVal value As Boolean)
			MyBase.Enabled = value
		End Set
	End Property
	Private Property ISUControl_Name() As String Implements ISUControl.Name
		Get
			Return (Me.Name)
		End Get
		Set(ByVal value As String)
			Me.Name = value
		End Set
	End Property
	Private Property ISUControl_Tag() As String Implements ISUControl.Tag
		Get
			Return (CStr(MyBase.Tag))
		End Get
		Set(ByVal value As String)
			MyBase.Tag = value
		End Set
	End Property
	Private Property ISUControl_Visible() As Boolean Implements ISUControl.Visible
		Get
			ISUControl_Visible = MyBase.Visible
		End Get
		Set(ByVal value As Boolean)
			MyBase.Visible = value
		End Set
	End Property

#End Region

#Region "Interface ISUGrid"

	Private ReadOnly Property ISUGrid_Column() As ISUCollection(Of SUGridColumn) Implements ISUGrid.Column
		Get
			' The interface's column collection is that of the active layout, so it follows
			' whichever layout is current.
			ISUGrid_Column = Me.ActiveLayout.Columns
		End Get
	End Property

	Private Property ISUGrid_Recordset() As Object Implements ISUGrid.Recordset
		Get
			Return (Me.Recordset)
		End Get
		Set(ByVal value As Object)
			' The interface accepts any Object, but the setter casts it to DAORecordset; a
			' non-Nothing value of another type raises an InvalidCastException.
			Me.Recordset = CType(value, DAORecordset)
		End Set
	End Property

#End Region

#Region "Public Methods"

	''' <summary>
	''' Hides the tooltip, then, only while Draw is True, resets the grid to zero rows with drawing
	''' suspended and repaints once at the end.
	''' </summary>
	Public Sub Clear() Implements ISUGrid.Clear
		zzzShowToolTip(False)
		If Me.Draw Then
			zzzDisableDraw()
			' m_refreshData is cleared so no full reload stays pending, and the buffer is resized
			' to m_visibleRows slots by the current column count.
			m_refreshData = False
			' Limpa o buffer
			m_buffer.Resize(m_visibleRows, Me.Columns)
			' Reinicializa
			m_firstVisibleColumn = m_visibleColumns.Item(1)
			m_lastVisibleColumn = 0
			m_topRow = 0
			Me.BottomRow = 0
			m_rows = 0
			m_editedRow = 0
			m_editedColumn = 0
			Me.Row = 0
			Me.Col = 0
			Me.mskEdit.Visible = False
			Me.cmbEdit.Visible = False
			' Muda a scroll
			zzzResetVScrollValues()
			' The vertical scroll values are reset first, and then zzzHandleVScroll runs on the
			' emptied grid.
			zzzHandleVScroll()
			' Esconde o pointer
			m_mouseOnSelector = False
			' Muda o scroll horizontal
			If m_horzScrollBarVisible Then
				scrHorizontal.Value = scrHorizontal.Min
			End If
			zzzEnableDraw()
			zzzDraw()
		End If
	End Sub

	''' <summary>
	''' Returns the 1-based position of the first list item of a combo column equal to parSearch, or
	''' -1 when none matches. The search compares against VListText when the column translates and
	''' against VListData otherwise. Text comparison ignores case, so "abc" matches "ABC" unless
	''' parCaseSensitive is True. A column of any other VList type raises error 32000.
	''' </summary>
	Public Function ColumnVListItemSelect(parColumn As Short, parSearch As String, Optional parCaseSensitive As Boolean = False) As Short
		Dim CaseID As CompareMethod
		Dim Cont As Integer
		Dim value As String = String.Empty
		Dim Column As SUGridColumn
		CaseID = If(parCaseSensitive, CompareMethod.Binary, CompareMethod.Text)
		Column = Me.Column(parColumn)
		If Column.VListType <> SUGridVListType.Combo Then
			ColumnVListItemSelect = -2
			Err.Raise(32000, "ColumnVListItemSelect", "O coluna indicada pelo parâmetro parColumn não é do tipo combobox.")
		End If
		ColumnVListItemSelect = -1
		For Cont = 1 To Column.VListCount
			If Column.VListTranslate Then
				value = Column.VListText(Cont)
			Else
				value = Column.VListData(Cont)
			End If
			If StrComp(parSearch, value, CaseID) = 0 Then
				ColumnVListItemSelect = CShort(Cont)
				Exit For
			End If
		Next
		Column = Nothing
	End Function

	Public Sub MenuAddItem(parCaption As String, _
												Optional parHelpContextID As Integer = Nothing, _
												Optional parEnabled As Boolean = True, _
												Optional parVisible As Boolean = True)
		Dim m As VB6Menu
		' HelpContextID defaults to Nothing, which for an Integer is 0. Items are appended to
		' Menus and reach the popup only on the next MenuShow.
		m = New VB6Menu() With {.Caption = parCaption, .Enabled = parEnabled, .HelpContextID = parHelpContextID, .Visible = parVisible}
		Me.Menus.Add(m)
	End Sub

	Public Sub MenuClear()
		Me.Menus.Clear()
	End Sub

	<Browsable(False)>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<EditorBrowsable(EditorBrowsableState.Never)>
	<Obsolete("Utilizar [MenuAddItem]")>
	<VB6Translate("MenuAddItem", VB6WarningID.None)>
	Public Sub MenuCriaItem(parCaption As String, _
													Optional parHelpContextID As Integer = Nothing, _
													Optional parEnabled As Boolean = True, _
													Optional parVisible As Boolean = True)
		' Obsolete wrapper that forwards to MenuAddItem with the same arguments.
		If VB6VariantMethods.IsMissing6(parEnabled) Then
			parEnabled = True
		End If
		If VB6VariantMethods.IsMissing6(parVisible) Then
			parVisible = True
		End If
		MenuAddItem(parCaption, parHelpContextID, parEnabled, parVisible)
	End Sub

	<Browsable(False)>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<EditorBrowsable(EditorBrowsableState.Never)>
	<Obsolete("Utilizar [MenuShow]")>
	<VB6Translate("MenuShow", VB6WarningID.None)>
	Public Sub MenuExibe(Optional ByVal X As Single = -1000, Optional ByVal Y As Single = -1000)
		' -1000 in either coordinate asks for the menu at the mouse position.
		If X = -1000 OrElse Y = -1000 Then
			MenuShow()
		Else
			MenuShow(X, Y)
		End If
	End Sub

	Public Sub MenuRemoveItem(Optional ByVal Index As Short = Nothing)
		' An Index of 0, also the default, means the last item: with three items it removes
		' position 2. Any index outside 0 to Count minus 1 is ignored, so on an empty list, where
		' 0 becomes -1, nothing is removed.
		If Index = 0 Then
			Index = CType(Me.Menus.Count - 1, Short)
		End If
		If Index >= 0 AndAlso Index < Me.Menus.Count Then
			Me.Menus.RemoveAt(Index)
		End If
	End Sub

	Public Sub MenuShow(Optional ByVal X As Single = -1000, Optional ByVal Y As Single = -1000)
		' Nothing is shown unless the grid has a popup menu and Menus is not empty.
		If Me.HasPopUpMenu AndAlso Me.Menus.Count <> 0 Then
			Dim m As ToolStripMenuItem
			' The same Menus items are added again on every show, so their Click handlers are
			' detached first; otherwise each show would add another subscription and one click
			' would be reported several times.
			For Each i As ToolStripMenuItem In Me.mnuPopUp.Items
				RemoveHandler i.Click, AddressOf mnuItem_Click
			Next
			Me.mnuPopUp.Items.Clear()
			For Each m In Me.Menus
				AddHandler m.Click, AddressOf mnuItem_Click
				Me.mnuPopUp.Items.Add(m)
			Next
			' Otherwise X and Y are converted to pixels through the IVB6ControlContainer
			' conversions and the menu is placed relative to the grid.
			If X = -1000 OrElse Y = -1000 Then
				Me.mnuPopUp.Show(Control.MousePosition)
			Else
				With CType(Me, IVB6ControlContainer)
					Me.mnuPopUp.Show(Me, _
										New System.Drawing.Point(.ToPixelsX(X, False), .ToPixelsY(Y, False, False)))
				End With
			End If
		End If
	End Sub

	Public Sub Rebind()
		' Only a grid in Linked data mode rebinds; other modes ignore the call.
		If Me.DataMode = SUGridDataMode.Linked Then
			zzzRebind()
		End If
	End Sub

	Public Overloads Sub Refresh(Optional ByVal parRow As Integer = Nothing) Implements ISUGrid.Refresh
		' With no rows, the whole control is drawn and repainted. Otherwise a parRow from 1 to
		' Rows refreshes that row alone. A parRow of 0 (the default) or a negative value sets
		' m_refreshData and refreshes everything, and a row above Rows does nothing.
		If Me.Rows = 0 Then
			zzzDraw()
			MyBase.Refresh()
		Else
			If parRow <= Me.Rows Then
				If parRow > 0 Then
					zzzRefreshRow(parRow)
				Else
					m_refreshData = True
					zzzRefresh()
				End If
			End If
		End If
	End Sub

#End Region

#Region "Protected Methods"

	Protected Overridable Sub OnCellAttributes(ByVal Row As Integer, ByVal Col As Short)
		' Each On method has this shape: with zzzUseDispatcher set, the event goes through the
		' dispatcher for its signature under its name; otherwise it is raised directly. With
		' RaiseEvent, ByRef arguments carry the handlers' changes back to the caller.
		If zzzUseDispatcher Then
			CellEventDispatcher.Raise(Me, "CellAttributes", Row, Col)
		Else
			RaiseEvent CellAttributes(Row, Col)
		End If
	End Sub

	Protected Overridable Sub OnCellChange()
		If zzzUseDispatcher Then
			VB6EventDispatcher.Raise(Me, "CellChange")
		Else
			RaiseEvent CellChange()
		End If
	End Sub

	Protected Overridable Sub OnCellDrag(ByVal Row As Integer, ByVal Col As Short)
		If zzzUseDispatcher Then
			CellEventDispatcher.Raise(Me, "CellDrag", Row, Col)
		Else
			RaiseEvent CellDrag(Row, Col)
		End If
	End Sub

	Protected Overridable Sub OnCellDraw(ByVal Row As Integer, _
																				ByVal Col As Short, _
																				ByVal X As Single, _
																				ByVal Y As Single, _
																				ByVal W As Single, _
																				ByVal H As Single, _
																				ByVal Context As Object)
		If zzzUseDispatcher Then
			CellDrawEventDispatcher.Raise(Me, "CellDraw", Row, Col, X, Y, W, H, Context)
		Else
			RaiseEvent CellDraw(Row, Col, X, Y, W, H, Context)
		End If
	End Sub

	Protected Overridable Sub OnCellValidate(ByRef Row As Integer, _
																						ByRef Col As Short, _
																						ByRef Value As String, _
																						ByRef Cancel As Boolean)
		' m_ignoreEnter is held True while handlers run and is then restored to its earlier value
		' rather than to False, so a validation raised inside another keeps the outer setting.
		Dim Ign As Boolean
		Ign = m_ignoreEnter
		m_ignoreEnter = True
		If zzzUseDispatcher Then
			CellValidateEventDispatcher.Raise(Me, "CellValidate", Row, Col, Value, Cancel)
		Else
			RaiseEvent CellValidate(Row, Col, Value, Cancel)
		End If
		m_ignoreEnter = Ign
	End Sub

	Protected Overridable Sub OnCellWillChange(ByRef Row As Integer, _
																							ByRef Col As Short, _
																							ByRef GoNext As Boolean, _
																							ByRef Cancel As Boolean)
		If zzzUseDispatcher Then
			CellWillChangeEventDispatcher.Raise(Me, "CellWillChange", Row, Col, GoNext, Cancel)
		Else
			RaiseEvent CellWillChange(Row, Col, GoNext, Cancel)
		End If
	End Sub

	Protected Overridable Sub OnButtonClick()
		If zzzUseDispatcher Then
			VB6EventDispatcher.Raise(Me, "ButtonClick")
		Else
			RaiseEvent ButtonClick()
		End If
	End Sub

	Protected Overridable Sub OnButtonClickExt(ByVal Col As Short)
		If zzzUseDispatcher Then
			VB6ShortEventDispatcher.Raise(Me, "ButtonClickExt", Col)
		Else
			RaiseEvent ButtonClickExt(Col)
		End If
	End Sub

	Protected Overridable Overloads Sub OnClick()
		If zzzUseDispatcher Then
			VB6EventDispatcher.Raise(Me, "Click")
		Else
			RaiseEvent Click()
		End If
	End Sub

	Protected Overridable Sub OnClickExt(ByVal Row As Integer, _
																				ByVal Col As Short, _
																				ByVal Button As Short)
		If zzzUseDispatcher Then
			ClickExtEventDispatcher.Raise(Me, "ClickExt", Row, Col, Button)
		Else
			RaiseEvent ClickExt(Row, Col, Button)
		End If
	End Sub

	Protected Overridable Sub OnClickOnPoint(ByVal Row As Integer, _
																					ByVal Col As Short, _
																					ByVal Button As Short, _
																					ByRef Cancel As Boolean)
		If zzzUseDispatcher Then
			ClickOnPointEventDispatcher.Raise(Me, "ClickOnPoint", Row, Col, Button, Cancel)
		Else
			RaiseEvent ClickOnPoint(Row, Col, Button, Cancel)
		End If
	End Sub

	Protected Overridable Sub OnColumnChange()
		If zzzUseDispatcher Then
			VB6EventDispatcher.Raise(Me, "ColumnChange")
		Else
			RaiseEvent ColumnChange()
		End If
	End Sub

	Protected Overridable Overloads Sub OnDblClick()
		If zzzUseDispatcher Then
			VB6EventDispatcher.Raise(Me, "DblClick")
		Else
			RaiseEvent DblClick()
		End If
	End Sub

	Protected Overridable Sub OnDblClickExt(ByVal Row As Integer, _
																					ByVal Col As Short, _
																					ByVal Button As Short)
		If zzzUseDispatcher Then
			' DblClickExt shares the ClickExt dispatcher, since both carry row, column and button.
			ClickExtEventDispatcher.Raise(Me, "DblClickExt", Row, Col, Button)
		Else
			RaiseEvent DblClickExt(Row, Col, Button)
		End If
	End Sub

	Protected Overridable Sub OnFetch(ByVal Row As Integer, _
																ByVal Col As Short, _
																ByRef Value As String)
		If zzzUseDispatcher Then
			FetchEventDispatcher.Raise(Me, "Fetch", Row, Col, Value)
		Else
			RaiseEvent Fetch(Row, Col, Value)
		End If
	End Sub

	Protected Overridable Sub OnFetchAttributes(ByVal Status As SUGridCellStatusFlags, _
																							ByVal NotUsed As Short, _
																							ByVal Row As Integer, _
																							ByVal Col As Short, _
																							ByRef FgColor As Color, _
																							ByRef BgColor As Color, _
																							ByRef FontStyle As SUGridFontStyle)
		' Handlers receive the colours as OLE colour integers, and the values they leave in Fg and
		' Bg are converted back into FgColor and BgColor. m_executingEvent is eOther only while
		' the handlers run.
		Dim Fg As Integer
		Dim Bg As Integer
		Fg = ToOleColor6(FgColor)
		Bg = ToOleColor6(BgColor)
		Me.m_executingEvent = EventType.eOther
		If zzzUseDispatcher Then
			FetchAttributesEventDispatcher.Raise(Me, "FetchAttributes", Status, NotUsed, Row, Col, Fg, Bg, FontStyle)
		Else
			RaiseEvent FetchAttributes(Status, NotUsed, Row, Col, Fg, Bg, FontStyle)
		End If
		Me.m_executingEvent = EventType.eNone
		FgColor = FromOleColor6(Fg)
		BgColor = FromOleColor6(Bg)
	End Sub

	Protected Overridable Sub OnFetchAttributesExt(ByVal Status As SUGridCellStatusFlags, _
																								ByVal Content As String, _
																								ByVal Row As Integer, _
																								ByVal Col As Short, _
																								ByRef FgColor As Color, _
																								ByRef BgColor As Color, _
																								ByRef FontStyle As SUGridFontStyle)
		' Same colour conversion and m_executingEvent marking as OnFetchAttributes, with the
		' cell's content passed in place of NotUsed.
		Dim Fg As Integer
		Dim Bg As Integer
		Fg = ToOleColor6(FgColor)
		Bg = ToOleColor6(BgColor)
		Me.m_executingEvent = EventType.eOther
		If zzzUseDispatcher Then
			FetchAttributesExtEventDispatcher.Raise(Me, "FetchAttributesExt", Status, Content, Row, Col, Fg, Bg, FontStyle)
		Else
			RaiseEvent FetchAttributesExt(Status, Content, Row, Col, Fg, Bg, FontStyle)
		End If
		Me.m_executingEvent = EventType.eNone
		FgColor = FromOleColor6(Fg)
		BgColor = FromOleColor6(Bg)
	End Sub

	Protected Overridable Sub OnFetchPicture(ByVal Row As Integer, _
																						ByVal Col As Short, _
																						ByRef ThePicture As System.Drawing.Image)
		If zzzUseDispatcher Then
			FetchPictureEventDispatcher.Raise(Me, "FetchPicture", Row, Col, ThePicture)
		Else
			RaiseEvent FetchPicture(Row, Col, ThePicture)
		End If
	End Sub

	Protected Overridable Sub OnFetchToolTip(ByVal Row As Integer, _
																						ByVal Col As Short, _
																						ByVal ColumnText As String, _
																						ByRef Value As String)
		If zzzUseDispatcher Then
			FetchToolTipEventDispatcher.Raise(Me, "FetchToolTip", Row, Col, ColumnText, Value)
		Else
			RaiseEvent FetchToolTip(Row, Col, ColumnText, Value)
		End If
	End Sub

	Protected Overridable Sub OnFetchUnBound(ByVal Row As Integer, _
																						ByVal Col As Short, _
																						ByRef Bookmark As Object, _
																						ByRef Value As String)
		If zzzUseDispatcher Then
			FetchUnBoundEventDispatcher.Raise(Me, "FetchUnBound", Row, Col, Bookmark, Value)
		Else
			RaiseEvent FetchUnBound(Row, Col, Bookmark, Value)
		End If
	End Sub

	Protected Overridable Sub OnItemMenuClick(ByVal ItemMenu As Short)
		If zzzUseDispatcher Then
			VB6ShortEventDispatcher.Raise(Me, "ItemMenuClick", ItemMenu)
		Else
			RaiseEvent ItemMenuClick(ItemMenu)
		End If
	End Sub

	Protected Overridable Overloads Sub OnKeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
		If zzzUseDispatcher Then
			VB6KeyEventDispatcher.Raise(Me, "KeyDown", KeyCode, Shift)
		Else
			RaiseEvent KeyDown(KeyCode, Shift)
		End If
	End Sub

	Protected Overridable Overloads Sub OnKeyPress(ByRef KeyAscii As Short)
		If zzzUseDispatcher Then
			VB6KeyPressEventDispatcher.Raise(Me, "KeyPress", KeyAscii)
		Else
			RaiseEvent KeyPress(KeyAscii)
		End If
	End Sub

	Protected Overridable Overloads Sub OnKeyUp(ByRef KeyCode As Short, ByRef Shift As Short)
		If zzzUseDispatcher Then
			VB6KeyEventDispatcher.Raise(Me, "KeyUp", KeyCode, Shift)
		Else
			RaiseEvent KeyUp(KeyCode, Shift)
		End If
	End Sub

	Protected Overridable Sub OnLayoutFinished()
		If zzzUseDispatcher Then
			VB6EventDispatcher.Raise(Me, "LayoutFinished")
		Else
			RaiseEvent LayoutFinished()
		End If
	End Sub

	Protected Overridable Sub OnLeaving(ByVal Reason As SUGridExitReason, _
																ByRef Cancel As Boolean)
		If zzzUseDispatcher Then
			LeavingEventDispatcher.Raise(Me, "Leaving", Reason, Cancel)
		Else
			RaiseEvent Leaving(Reason, Cancel)
		End If
	End Sub

	Protected Overridable Sub OnRowChange()
		If zzzUseDispatcher Then
			VB6EventDispatcher.Raise(Me, "RowChange")
		Else
			RaiseEvent RowChange()
		End If
	End Sub

	Protected Overridable Sub OnRowDelete(ByVal Row As Integer)
		' m_executingEvent marks a row delete while handlers run and returns to eNone afterwards.
		Me.m_executingEvent = EventType.eRowDelete
		If zzzUseDispatcher Then
			VB6IntegerEventDispatcher.Raise(Me, "RowDelete", Row)
		Else
			RaiseEvent RowDelete(Row)
		End If
		Me.m_executingEvent = EventType.eNone
	End Sub

	Protected Overridable Sub OnRowInsert(ByVal Row As Integer)
		' m_executingEvent marks a row insert while handlers run and returns to eNone afterwards.
		Me.m_executingEvent = EventType.eRowInsert
		If zzzUseDispatcher Then
			VB6IntegerEventDispatcher.Raise(Me, "RowInsert", Row)
		Else
			RaiseEvent RowInsert(Row)
		End If
		Me.m_executingEvent = EventType.eNone
	End Sub

	Protected Overridable Sub OnTopRowChange()
		If zzzUseDispatcher Then
			VB6EventDispatcher.Raise(Me, "TopRowChange")
		Else
			RaiseEvent TopRowChange()
		End If
	End Sub

#End Region

#Region "Component Event Handlers"

	Private Sub cmbEdit_DblClick() Handles cmbEdit.DblClick
		Me.OnDblClick()
	End Sub

	Private Sub cmbEdit_Enter() Handles cmbEdit.Enter
		' Entering the combo editor records it as the last control, marks the entry as not yet
		' validated and remembers the cell being edited.
		m_lastControl = Me.cmbEdit
		m_validated = False
		If m_lastRow <> Me.RowIndex OrElse m_lastColumn <> Me.ColumnIndex Then
			m_lastRow = Me.RowIndex
			m_lastColumn = CType(Me.ColumnIndex, Short)
		End If
	End Sub

	Private Sub cmbEdit_Leave() Handles cmbEdit.Leave
		' The combo is hidden on leaving only once the entry has been validated; otherwise it
		' stays visible.
		If m_validated Then
			Me.cmbEdit.Visible = False
		End If
	End Sub

	Private Sub imgButton_MouseUp(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single) Handles imgButton.MouseUp
		' Releasing any mouse button over the button image raises the button click.
		Me.zzzRaiseButtonClick()
	End Sub

	Private Sub mnuItem_Click(sender As Object, e As EventArgs)
		Dim mnu As VB6Menu
		Dim Cont As Integer
		' The sender is a VB6Menu taken from Menus, so its zero-based position there is the value
		' passed to ItemMenuClick.
		mnu = CType(sender, VB6Menu)
		Cont = Me.Menus.IndexOf(mnu)
		OnItemMenuClick(CType(Cont, Short))
	End Sub

#End Region

End Class
