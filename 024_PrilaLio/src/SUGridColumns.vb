' Keeps a layout's columns as a one-indexed list and exposes them through ISUCollection, both by
' position and by field name with case ignored.
Imports VBLibrary

Public Class SUGridColumns
	Inherits OneIndexedList(Of SUGridColumn)
	Implements ISUCollection(Of SUGridColumn)

	''' <summary>
	''' These are private explicit implementations, so both lookups can be reached only through an
	''' ISUCollection reference.
	''' </summary>
	Private ReadOnly Property ISUCollection_Item(ByVal index As Integer) As SUGridColumn Implements ISUCollection(Of SUGridColumn).Item
		Get
			Return MyBase.Item(index)
		End Get
	End Property

	''' <summary>A column by its field name, ignoring case.</summary>
	Private ReadOnly Property ISUCollection_Item(ByVal key As String) As SUGridColumn Implements ISUCollection(Of SUGridColumn).Item
		Get
			Return Find(Function(c) String.Equals(c.Field, key, StringComparison.OrdinalIgnoreCase))
		End Get
	End Property

End Class
