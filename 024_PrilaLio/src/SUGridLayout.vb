' Describes one grid layout: its column collection, a data-bound flag, lines per row and a number
' format. ColumnCount reaches a requested count by calling AddColumn and DeleteColumn repeatedly
' on the last position. AddColumn numbers each new column by its position and copies colors from
' the previous last column. DeleteColumn refuses to remove the only remaining column.
Imports System.ComponentModel

Public Class SUGridLayout
	Private m_columns As New SUGridColumns()
	Private m_dataBound As Boolean
	Private m_linesPerRow As Single = 1
	Private m_numberFormat As SUGridNumberFormat

	<Browsable(True), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
	Public ReadOnly Property Columns() As SUGridColumns
		Get
			Return m_columns
		End Get
	End Property

	<DefaultValue(False)> _
	Public Property DataBound() As Boolean
		Get
			Return m_dataBound
		End Get
		Set(value As Boolean)
			m_dataBound = value
		End Set
	End Property

	<DefaultValue(SUGridNumberFormat.enUS)> _
	Public Property NumberFormat() As SUGridNumberFormat
		Get
			Return m_numberFormat
		End Get
		Set(value As SUGridNumberFormat)
			m_numberFormat = value
		End Set
	End Property

	<DefaultValue(1.0F)> _
	Public Property LinesPerRow() As Single
		Get
			Return m_linesPerRow
		End Get
		Set(value As Single)
			m_linesPerRow = value
		End Set
	End Property

	<Browsable(False), _
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Property ColumnCount() As Integer
		Get
			Return m_columns.Count()
		End Get
		Set(value As Integer)
			' See if change is required. DeleteColumn keeps the last column, so a count below one
			' leaves one column, or none where the layout has none.
			Do
				' Example: with 3 columns and a value of 0, two deletions leave one column, and
				' the loop then ends because the value is not positive and only one column
				' remains.
				If (value > m_columns.Count()) Then
					AddColumn(New SUGridColumn)
				ElseIf (value < m_columns.Count()) Then
					DeleteColumn(m_columns.Count())
				End If
			Loop While value <> m_columns.Count() AndAlso (value > 0 OrElse m_columns.Count() > 1)
		End Set
	End Property


	Friend Sub AddColumn(ByVal parColumn As SUGridColumn)
		Dim zColRef As SUGridColumn

		' Prepare
		parColumn.Order = (ColumnCount() + 1)

		' Bring propertyies from prior column
		If (ColumnCount() > 0) Then
			zColRef = m_columns(ColumnCount())
			parColumn.BackColor = zColRef.BackColor
			parColumn.ForeColor = zColRef.ForeColor
			zColRef = Nothing
		End If

		' Add
		m_columns.Add(parColumn)
	End Sub

	Friend Sub DeleteColumn(ByVal parIndex As Integer)
		' Don't remove last column
		If (ColumnCount() > 1) Then
			m_columns.RemoveAt(parIndex)
		End If
	End Sub

End Class
