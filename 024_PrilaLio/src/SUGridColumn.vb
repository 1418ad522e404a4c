' Holds the settings of one grid column as designer-editable properties, together with a
' one-indexed value list of SUGridVListItem entries that pair stored data with display text and an
' optional picture. Most properties are plain fields, and their DefaultValue attributes let the
' designer skip writing values that were never changed. The value list can be reached through
' VList or through the indexed VListData, VListText and VListPicture accessors, which also grow
' the list by one when given the index just past its end. VListStyle packs the four value-list
' settings into one integer flag word. Clone and CopyFrom duplicate a column property by property,
' list items included.
Imports System.ComponentModel
Imports VBLibrary

Public Class SUGridColumn
	Private m_alignment As SUGridAlignment = SUGridAlignment.Center
	Private m_backColor As Color = SystemColors.Window
	Private m_columnType As SUGridColumnType = SUGridColumnType.Unbound
	Private m_dataType As SUGridColumnDataType = SUGridColumnDataType.Alphanumeric
	Private m_doNotFormat As Boolean
	Private m_editable As Boolean
	Private m_expression As String = ""
	Private m_fetchAttributes As Boolean
	Private m_field As String = ""
	Private m_fontStyle As SUGridFontStyle
	Private m_foreColor As Color = SystemColors.WindowText
	Private m_header As String = ""
	Private m_headerAlign As SUGridAlignment = SUGridAlignment.Center
	Private m_headerFontStyle As SUGridFontStyle
	Private m_helpButton As Boolean
	Private m_helpContextId As Integer
	Private m_leaveIfEmpty As Boolean
	Private m_leaveIfZero As Boolean
	Private m_left As Single
	''' <summary>
	''' Length and Width start at 5 and 15 to match their DefaultValue attributes; change each pair
	''' together, or the designer will serialize or reset to the wrong value.
	''' </summary>
	Private m_length As Integer = 5
	Private m_locked As Boolean
	Private m_mask As String = ""
	Private m_order As Integer
	Private m_required As Boolean
	Private m_scrollbar As SUGridScrollBar
	Private m_sign As Boolean
	Private m_thousandDelimiter As Boolean
	Private m_toolTipText As String = ""
	Private m_toolTipType As SUGridToolTipType
	Private m_validateWithClick As Boolean
	Private m_virtualWidth As Single
	Private m_visible As Boolean = True
	''' <summary>
	''' Created with the column and never replaced, because VList is read-only; VListCount and the
	''' indexed accessors all work on this one list.
	''' </summary>
	Private m_vlist As OneIndexedList(Of SUGridVListItem) = New OneIndexedList(Of SUGridVListItem)
	Private m_vlistCycle As Boolean
	Private m_vlistDefault As Integer
	''' <summary>
	''' Written only by the VListStyle setter; the getter rebuilds the style from the four VList
	''' properties instead of reading this field.
	''' </summary>
	Private m_vlistStyle As Integer
	Private m_vlistTranslate As Boolean
	Private m_vlistType As SUGridVListType
	Private m_vlistValidate As Boolean
	Private m_width As Integer = 15
	Private m_zeroIsValid As Boolean


	<Category("Appearance"), _
	DefaultValue(SUGridAlignment.Center)> _
	Public Property Alignment() As SUGridAlignment
		Get
			Return m_alignment
		End Get
		Set(value As SUGridAlignment)
			m_alignment = value
		End Set
	End Property

	<Category("Appearance"), _
	DefaultValue(GetType(Color), "Window")> _
	Public Property BackColor() As Color
		Get
			Return m_backColor
		End Get
		Set(value As Color)
			m_backColor = value
		End Set
	End Property

	<Category("Behavior"), _
	DefaultValue(SUGridColumnType.Unbound)> _
	Public Property ColumnType() As SUGridColumnType
		Get
			Return m_columnType
		End Get
		Set(value As SUGridColumnType)
			m_columnType = value
		End Set
	End Property

	<Category("Data"), _
	DefaultValue("")> _
	Public Property Field() As String
		Get
			Return m_field
		End Get
		Set(value As String)
			m_field = value
		End Set
	End Property

	<Category("Behavior"), _
	DefaultValue(SUGridColumnDataType.Alphanumeric)> _
	Public Property DataType() As SUGridColumnDataType
		Get
			Return m_dataType
		End Get
		Set(value As SUGridColumnDataType)
			m_dataType = value
		End Set
	End Property

	<Category("Behavior"), _
	DefaultValue(False)> _
	Public Property DoNotFormat() As Boolean
		Get
			Return m_doNotFormat
		End Get
		Set(value As Boolean)
			m_doNotFormat = value
		End Set
	End Property

	<Category("Behavior"), _
	DefaultValue(False)> _
	Public Property Editable() As Boolean
		Get
			Return m_editable
		End Get
		Set(value As Boolean)
			m_editable = value
		End Set
	End Property

	<Category("Behavior"), _
	DefaultValue("")> _
	Public Property Expression() As String
		Get
			Return m_expression
		End Get
		Set(value As String)
			m_expression = value
		End Set
	End Property

	<Category("Behavior"), _
	DefaultValue(False)> _
	Public Property FetchAttributes() As Boolean
		Get
			Return m_fetchAttributes
		End Get
		Set(value As Boolean)
			m_fetchAttributes = value
		End Set
	End Property

	<Category("Appearance"), _
	DefaultValue(SUGridFontStyle.None)> _
	Public Property FontStyle() As SUGridFontStyle
		Get
			Return m_fontStyle
		End Get
		Set(value As SUGridFontStyle)
			m_fontStyle = value
		End Set
	End Property

	<Category("Appearance"), _
	DefaultValue(GetType(Color), "WindowText")> _
	Public Property ForeColor() As Color
		Get
			Return m_foreColor
		End Get
		Set(value As Color)
			m_foreColor = value
		End Set
	End Property

	<Category("Appearance"), _
	DefaultValue("")> _
	Public Property Header() As String
		Get
			Return m_header
		End Get
		Set(value As String)
			m_header = value
		End Set
	End Property

	<Category("Appearance"), _
	DefaultValue(SUGridAlignment.Center)> _
	Public Property HeaderAlign() As SUGridAlignment
		Get
			Return m_headerAlign
		End Get
		Set(value As SUGridAlignment)
			m_headerAlign = value
		End Set
	End Property

	<Category("Appearance"), _
	DefaultValue(SUGridFontStyle.None)> _
	Public Property HeaderFontStyle() As SUGridFontStyle
		Get
			Return m_headerFontStyle
		End Get
		Set(value As SUGridFontStyle)
			m_headerFontStyle = value
		End Set
	End Property

	<Category("Behavior"), _
	DefaultValue(False)> _
	Public Property HelpButton() As Boolean
		Get
			Return m_helpButton
		End Get
		Set(value As Boolean)
			m_helpButton = value
		End Set
	End Property

	<DefaultValue(0)> _
	Public Property HelpContextID() As Integer
		Get
			Return m_helpContextId
		End Get
		Set(value As Integer)
			m_helpContextId = value
		End Set
	End Property

	<Category("Behavior"), _
	DefaultValue(False)> _
	Public Property LeaveIfEmpty() As Boolean
		Get
			Return m_leaveIfEmpty
		End Get
		Set(value As Boolean)
			m_leaveIfEmpty = value
		End Set
	End Property

	<Category("Behavior"), _
	DefaultValue(False)> _
	Public Property LeaveIfZero() As Boolean
		Get
			Return m_leaveIfZero
		End Get
		Set(value As Boolean)
			m_leaveIfZero = value
		End Set
	End Property

	''' <summary>
	''' Hidden from the property grid and from designer serialization, so Left, Order and
	''' VirtualWidth are runtime values that the designer does not save.
	''' </summary>
	<Browsable(False), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Property Left() As Single
		Get
			Return m_left
		End Get
		Set(value As Single)
			m_left = value
		End Set
	End Property

	<Category("Behavior"), _
	DefaultValue(5)> _
	Public Property Length() As Integer
		Get
			Return m_length
		End Get
		Set(value As Integer)
			m_length = value
		End Set
	End Property

	<Category("Behavior"), _
	DefaultValue(False)> _
	Public Property Locked() As Boolean
		Get
			Return m_locked
		End Get
		Set(value As Boolean)
			m_locked = value
		End Set
	End Property

	<Category("Behavior"), _
	DefaultValue("")> _
	Public Property Mask() As String
		Get
			Return m_mask
		End Get
		Set(value As String)
			m_mask = value
		End Set
	End Property

	''' <summary>
	''' SUGridLayout.AddColumn sets this to the column's one-based position when the column is
	''' added.
	''' </summary>
	<Browsable(False), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Property Order() As Integer
		Get
			Return m_order
		End Get
		Set(value As Integer)
			m_order = value
		End Set
	End Property

	<Category("Behavior"), _
	DefaultValue(False)> _
	Public Property Required() As Boolean
		Get
			Return m_required
		End Get
		Set(value As Boolean)
			m_required = value
		End Set
	End Property

	Public Property Scrollbar() As SUGridScrollBar
		Get
			Return m_scrollbar
		End Get
		Set(value As SUGridScrollBar)
			m_scrollbar = value
		End Set
	End Property

	<Category("Behavior"), _
	DefaultValue(False)> _
	Public Property Sign() As Boolean
		Get
			Return m_sign
		End Get
		Set(value As Boolean)
			m_sign = value
		End Set
	End Property

	<Category("Behavior"), _
	DefaultValue(False)> _
	Public Property ThousandDelimiter() As Boolean
		Get
			Return m_thousandDelimiter
		End Get
		Set(value As Boolean)
			m_thousandDelimiter = value
		End Set
	End Property

	<Category("Behavior"), _
	DefaultValue("")> _
	Public Property ToolTipText() As String
		Get
			Return m_toolTipText
		End Get
		Set(value As String)
			m_toolTipText = value
		End Set
	End Property

	<Category("Behavior"), _
	DefaultValue(SUGridToolTipType.None)> _
	Public Property ToolTipType() As SUGridToolTipType
		Get
			Return m_toolTipType
		End Get
		Set(value As SUGridToolTipType)
			m_toolTipType = value
		End Set
	End Property

	<Category("Behavior"), _
	DefaultValue(False)> _
	Public Property ValidateWithClick() As Boolean
		Get
			Return m_validateWithClick
		End Get
		Set(value As Boolean)
			m_validateWithClick = value
		End Set
	End Property

	<Browsable(False), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Property VirtualWidth() As Single
		Get
			Return m_virtualWidth
		End Get
		Set(value As Single)
			m_virtualWidth = value
		End Set
	End Property

	<Category("Behavior"), _
	DefaultValue(True)> _
	Public Property Visible() As Boolean
		Get
			Return m_visible
		End Get
		Set(value As Boolean)
			m_visible = value
		End Set
	End Property

	''' <summary>
	''' Content serialization makes the designer write the items of this list instead of assigning a
	''' new list, which lets the property stay read-only.
	''' </summary>
	<Browsable(True), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
	Public ReadOnly Property VList() As OneIndexedList(Of SUGridVListItem)
		Get
			Return m_vlist
		End Get
	End Property


	''' <summary>
	''' Not serialized, because the count follows from the serialized VList items.
	''' </summary>
	<Category("VList"), _
	Browsable(False), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Property VListCount() As Integer
		Get
			Return m_vlist.Count()
		End Get
		Set(value As Integer)
			' See if change is required
			If (value > m_vlist.Count()) Then
				' Add new columns
				Do Until (value <= m_vlist.Count())
					' Each added item has empty Data and Text and no picture, so new positions
					' read back as empty strings.
					Dim zVListItem As New SUGridVListItem
					zVListItem.Data = ""
					zVListItem.Text = ""
					zVListItem.Picture = Nothing
					m_vlist.Add(zVListItem)
				Loop

			ElseIf (value < m_vlist.Count()) Then
				' Delete existing columns (from the end)
				Do Until (value >= m_vlist.Count())
					' Passes the current count as the index, so items are removed from the end one
					' at a time.
					m_vlist.RemoveAt(m_vlist.Count())
				Loop

			End If
		End Set
	End Property

	<Category("VList"), _
	DefaultValue(False)> _
	Public Property VListCycle() As Boolean
		Get
			Return m_vlistCycle
		End Get
		Set(value As Boolean)
			m_vlistCycle = value
		End Set
	End Property

	''' <summary>
	''' This is the default property, so column(i) reads and writes the data of item i. An index
	''' past the end reads as an empty string. The setter accepts indexes from 1 to count + 1; count
	''' + 1 first appends a blank item, and any other index is ignored. Example: with 2 items,
	''' setting index 3 makes 3 items and fills the third, while setting index 5 does nothing.
	''' </summary>
	Default Public Property VListData(ByVal Index As Integer) As String
		Get
			If (Index > Me.VListCount) Then
				Return ""
			Else
				Return zzzVList(Index).Data
			End If
		End Get
		Set(value As String)
			' Allow to set it add the end
			If ((Index >= 1) And (Index <= (Me.VListCount + 1))) Then
				If (Index = (Me.VListCount + 1)) Then
					Me.VListCount = Index
				End If
				zzzVList(Index).Data = value
			End If
		End Set
	End Property

	<Category("VList"), _
	DefaultValue(0)> _
	Public Property VListDefault() As Integer
		Get
			Return m_vlistDefault
		End Get
		Set(value As Integer)
			m_vlistDefault = value
		End Set
	End Property

	''' <summary>
	''' Uses the same bounds rules as VListData, returning Nothing past the end and appending at
	''' count + 1. The Image object is stored as given, not duplicated.
	''' </summary>
	Public Property VListPicture(ByVal Index As Integer) As Image
		Get
			If (Index > Me.VListCount) Then
				Return Nothing
			Else
				Return zzzVList(Index).Picture
			End If
		End Get
		Set(value As Image)
			' Allow to set it add the end
			If ((Index >= 1) And (Index <= (Me.VListCount + 1))) Then
				If (Index = (Me.VListCount + 1)) Then
					Me.VListCount = Index
				End If
				zzzVList(Index).Picture = value
			End If
		End Set
	End Property

	''' <summary>
	''' The setter decodes the flag word: 64 is cycle, 16 is translate, 32 is validate, and bit 1
	''' chooses Combo over Text. Example: 97 (64 + 32 + 1) turns cycle and validate on, leaves
	''' translate off and sets the type to Combo. The getter builds its result from SUGridVListStyle
	''' members, not from those literal numbers.
	''' </summary>
	Public Property VListStyle() As Integer
		Get
			Dim result As SUGridVListStyle

			If (Me.VListCycle) Then
				result = (result Or SUGridVListStyle.Cycle)
			End If
			If (Me.VListTranslate) Then
				result = (result Or SUGridVListStyle.Translate)
			End If
			' Exactly one of the Combo or Text flags is always set, because every type other than
			' Combo falls to Text.
			If (Me.VListType = SUGridVListType.Combo) Then
				result = (result Or SUGridVListStyle.Combo)
			Else
				result = (result Or SUGridVListStyle.Text)
			End If
			If (Me.VListValidate) Then
				result = (result Or SUGridVListStyle.Validate)
			End If

			Return result
		End Get
		Set(ByVal value As Integer)
			' Track property
			Me.m_vlistStyle = value

			' Break out style
			Me.VListCycle = ((value And 64) = 64)
			Me.VListTranslate = ((value And 16) = 16)
			If ((value And 1) = 1) Then
				Me.VListType = SUGridVListType.Combo
			Else
				Me.VListType = SUGridVListType.Text
			End If
			Me.VListValidate = ((value And 32) = 32)
		End Set
	End Property

	''' <summary>
	''' Follows the same rules as VListData; an item appended here starts with empty Data and no
	''' picture.
	''' </summary>
	Public Property VListText(ByVal Index As Integer) As String
		Get
			If (Index > Me.VListCount) Then
				Return ""
			Else
				Return zzzVList(Index).Text
			End If
		End Get
		Set(value As String)
			' Allow to set it add the end
			If ((Index >= 1) And (Index <= (Me.VListCount + 1))) Then
				If (Index = (Me.VListCount + 1)) Then
					Me.VListCount = Index
				End If
				zzzVList(Index).Text = value
			End If
		End Set
	End Property

	<Category("VList"), _
	DefaultValue(False)> _
	Public Property VListTranslate() As Boolean
		Get
			Return m_vlistTranslate
		End Get
		Set(ByVal value As Boolean)
			m_vlistTranslate = value
		End Set
	End Property

	<Category("VList"), _
	DefaultValue(SUGridVListType.Text)> _
	Public Property VListType() As SUGridVListType
		Get
			Return m_vlistType
		End Get
		Set(ByVal value As SUGridVListType)
			m_vlistType = value
		End Set
	End Property

	<Category("VList"), _
	DefaultValue(False)> _
	Public Property VListValidate() As Boolean
		Get
			Return m_vlistValidate
		End Get
		Set(ByVal value As Boolean)
			m_vlistValidate = value
		End Set
	End Property


	<Category("Layout"), _
	DefaultValue(15)> _
	Public Property Width() As Integer
		Get
			Return m_width
		End Get
		Set(value As Integer)
			m_width = value
		End Set
	End Property

	Public Property ZeroIsValid() As Boolean
		Get
			Return m_zeroIsValid
		End Get
		Set(value As Boolean)
			m_zeroIsValid = value
		End Set
	End Property

	''' <summary>
	''' The copy gets its own list with new items, but each picture is the same Image object as in
	''' the source.
	''' </summary>
	Public Function Clone() As SUGridColumn
		Dim result As New SUGridColumn()

		result.CopyFrom(Me)

		Return result
	End Function

	''' <summary>
	''' Copies through the public properties, so any setter logic runs. The VList settings are
	''' copied as four separate properties, not through VListStyle. VListCount is set to the source
	''' count first, which adds blank items or drops trailing ones, so the loop then only overwrites
	''' positions that already exist.
	''' </summary>
	Public Sub CopyFrom(ByVal parColumn As SUGridColumn)
		With parColumn
			Me.Alignment = .Alignment
			Me.BackColor = .BackColor
			Me.ColumnType = .ColumnType
			Me.Field = .Field
			Me.DataType = .DataType
			Me.DoNotFormat = .DoNotFormat
			Me.Editable = .Editable
			Me.Expression = .Expression
			Me.FetchAttributes = .FetchAttributes
			Me.FontStyle = .FontStyle
			Me.ForeColor = .ForeColor
			Me.Header = .Header
			Me.HeaderAlign = .HeaderAlign
			Me.HeaderFontStyle = .HeaderFontStyle
			Me.HelpButton = .HelpButton
			Me.HelpContextID = .HelpContextID
			Me.LeaveIfEmpty = .LeaveIfEmpty
			Me.LeaveIfZero = .LeaveIfZero
			Me.Left = .Left
			Me.Length = .Length
			Me.Locked = .Locked
			Me.Mask = .Mask
			Me.Order = .Order
			Me.Required = .Required
			Me.Scrollbar = .Scrollbar
			Me.Sign = .Sign
			Me.ThousandDelimiter = .ThousandDelimiter
			Me.ToolTipText = .ToolTipText
			Me.ToolTipType = .ToolTipType
			Me.ValidateWithClick = .ValidateWithClick
			Me.VirtualWidth = .VirtualWidth
			Me.Visible = .Visible
			Me.Width = .Width
			Me.ZeroIsValid = .ZeroIsValid

			' Copy VList Items
			Me.VListDefault = .VListDefault
			Me.VListCycle = .VListCycle
			Me.VListTranslate = .VListTranslate
			Me.VListType = .VListType
			Me.VListValidate = .VListValidate

			' Copy items
			Me.VListCount = .VListCount
			For z As Integer = 1 To .VListCount
				Me.VListData(z) = .VListData(z)
				Me.VListText(z) = .VListText(z)
				Me.VListPicture(z) = .VListPicture(z)
			Next
		End With
	End Sub

	''' <summary>
	''' Shows the header when there is one; otherwise it falls back to Object.ToString, which gives
	''' the type name. This way a column appears under its header in editors and debug views.
	''' </summary>
	Public Overrides Function ToString() As String
		If (String.IsNullOrEmpty(Me.Header)) Then
			Return MyBase.ToString()
		Else
			Return Me.Header
		End If
	End Function

	''' <summary>
	''' Finds the first item whose data equals parPrevious and returns the data of the item after
	''' it, wrapping from the last item to the first. With no match, or with an empty list, the
	''' input comes back unchanged. Example: with data A, B, C, a previous value of C gives A and a
	''' previous value of X gives X. When data values repeat, the first match decides.
	''' </summary>
	Friend Function NextVListData(ByVal parPrevious As String) As String
		' Find the previous item
		For z As Integer = 1 To Me.VListCount()
			If (Me.VListData(z) = parPrevious) Then
				If (z < Me.VListCount()) Then
					Return Me.VListData(z + 1)
				Else
					Return Me.VListData(1)
				End If
			End If
		Next

		Return parPrevious
	End Function

	''' <summary>
	''' Goes straight to the list indexer with no range check of its own; the indexed accessors test
	''' the upper bound before they call it.
	''' </summary>
	Private Function zzzVList(ByVal parIndex As Integer) As SUGridVListItem
		Return m_vlist(parIndex)
	End Function


End Class
