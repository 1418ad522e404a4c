''' <summary>
''' Keeps each item twice: in a case-insensitive dictionary by name, and in a list in the order it
''' was added. This lets an item be found by name or by position, and enumeration follows the order
''' of adding. Add and Remove change both stores together. Name lookups pass through the overridable
''' FixName, but Add stores keys exactly as given.
''' </summary>
Friend MustInherit Class ADO_DAOCollection(Of T)
  Implements IDAOCollection(Of T)

#Region "    Fields    "

  Private ReadOnly _dic As New Dictionary(Of String, T)(StringComparer.OrdinalIgnoreCase)
  Private ReadOnly _list As New List(Of T)

#End Region 'Fields

#Region "    Public Methods    "

  Public Sub Add(ByVal key As Object, ByVal value As T) Implements IDAOCollection(Of T).Add
    Add(CStr(key), value)
  End Sub

  Public Sub Add(ByVal key As String, ByVal value As T)
    ' A duplicate key in any letter case makes the dictionary throw before the list changes, so
    ' both stores keep the same items.
    _dic.Add(key, value)
    _list.Add(value)
  End Sub

  Public Overridable Function FixName(ByVal name As String) As String
    Return name
  End Function

  Public Function GetEnumerator() As System.Collections.Generic.IEnumerator(Of T) Implements System.Collections.Generic.IEnumerable(Of T).GetEnumerator
    Return _list.GetEnumerator
  End Function

  Private Function GetEnumerator1() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
    Return Me.GetEnumerator
  End Function

  Public Sub Refresh() Implements IDAOCollection(Of T).Refresh
  End Sub

  Public Sub Remove(ByVal key As Object) Implements IDAOCollection(Of T).Remove
    Remove(CStr(key))
  End Sub

  Public Sub Remove(ByVal key As String)
    ' An unknown key throws KeyNotFoundException here, before anything is removed.
    Dim value As T = _dic(key)
    _list.Remove(value)
    _dic.Remove(key)
  End Sub

  Public ReadOnly Property Count() As Integer
    Get
      Return _list.Count
    End Get
  End Property

  Default Public ReadOnly Property Item(ByVal indexOrName As Object) As T Implements IDAOCollection(Of T).Item
    Get
      ' A string looks up by name; anything else goes through CInt, so Item(1) is the second item
      ' added and Item(1.5) rounds to 2.
      Dim name As String = TryCast(indexOrName, String)
      If name IsNot Nothing Then
        Return Me(name)
      Else
        Return Me(CInt(indexOrName))
      End If
    End Get
  End Property

  Default Public ReadOnly Property Item(ByVal index As Integer) As T
    Get
      Return _list.Item(index)
    End Get
  End Property

  Default Public ReadOnly Property Item(ByVal name As String) As T
    Get
      Return _dic.Item(Me.FixName(name))
    End Get
  End Property

#End Region 'Public Methods

End Class
