' Stores images in a two-dimensional table addressed by row and column, where Rows and Columns
' report upper bounds, not counts.
Imports System.Runtime.InteropServices

Friend Class SUGridImageTable
	Private m_table(,) As Image

	Public Sub New()
		Resize(0, 0)
	End Sub


	Public ReadOnly Property Columns() As Integer
		Get
			Return UBound(m_table, 2)
		End Get
	End Property

	<DispId(0)> _
	Default Public Property Item(ByVal Row As Integer, ByVal Column As Integer) As Image
		Get
			Return m_table(Row, Column)
		End Get
		Set(ByVal Value As Image)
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
		' ReDim takes upper bounds, so Resize(3, 2) gives rows 0 to 3 and columns 0 to 2: twelve
		' cells, all Nothing. Earlier contents are discarded.
		ReDim m_table(Rows, Columns)
	End Sub

End Class
