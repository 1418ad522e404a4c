' Stores strings in a two-dimensional table addressed by row and column, where Rows and Columns
' report upper bounds, not counts.
Imports System.Runtime.InteropServices

Friend Class SUGridStringTable
	Private m_table(,) As String

	Public Sub New()
		Resize(0, 0)
	End Sub

	Public ReadOnly Property Columns() As Integer
		Get
			Return UBound(m_table, 2)
		End Get
	End Property

	<DispId(0)> _
	Default Public Property Item(ByVal Row As Integer, ByVal Column As Integer) As String
		Get
			Return m_table(Row, Column)
		End Get
		Set(ByVal Value As String)
			m_table(Row, Column) = Value
		End Set
	End Property

	Public ReadOnly Property Rows() As Integer
		Get
			Return UBound(m_table, 1)
		End Get
	End Property

	Public Sub Resize(ByVal Rows As Integer, ByVal Columns As Integer)
		m_table = Nothing
		' ReDim bounds are inclusive, so Resize(2, 4) gives 3 by 5 cells. Existing strings are
		' dropped, and new cells are Nothing rather than empty strings.
		ReDim m_table(Rows, Columns)
	End Sub

End Class
