' Keyed cache of wrapper objects kept in step with a native collection that subclasses expose
' through Count, GetKeys, GetKey and NewObject. Enumeration refreshes first and lookups refresh on
' a miss; RefreshCollection drops wrappers whose keys vanished and builds wrappers only for new
' keys, so an existing wrapper is reused while its key stays present.
Imports System.ComponentModel

Friend MustInherit Class DAO_DAOCollection(Of TKey, TValue)
    Implements IDAOCollection(Of TValue)

    Private ReadOnly _dic As New Dictionary(Of TKey, TValue)

    ''' <summary>
    ''' CType throws InvalidCastException for a key of another type, and the dictionary throws
    ''' ArgumentException for a duplicate key.
    ''' </summary>
    Public Sub Add(key As Object, value As TValue) Implements IDAOCollection(Of TValue).Add
        Add(CType(key, TKey), value)
    End Sub

    Public Sub Add(key As TKey, value As TValue)
        _dic.Add(key, value)
    End Sub

    ''' <summary>
    ''' Refreshes first so the enumeration reflects the native collection's current members.
    ''' </summary>
    Public Function GetEnumerator() As IEnumerator(Of TValue) Implements IEnumerable(Of TValue).GetEnumerator
        RefreshCollection()
        Return _dic.Values.GetEnumerator
    End Function

    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
        Return GetEnumerator()
    End Function

    Public Sub Remove(ByVal key As Object) Implements IDAOCollection(Of TValue).Remove
        Remove(CType(key, TKey))
    End Sub

    Public Sub Remove(ByVal key As TKey)
        _dic.Remove(key)
    End Sub

    ''' <summary>
    ''' Example: cached keys A and B, native keys B and C; A is removed leaving one entry, 2 differs
    ''' from 1, so a wrapper for C is added while B's wrapper is kept.
    ''' </summary>
    Public Sub RefreshCollection()

        ' An empty native collection clears the cache without asking for keys.
        If Count = 0 Then
            _dic.Clear()
            Return
        End If

        If _dic.Count = 0 Then
            'empty dictionary
            For Each key As TKey In GetKeys().Cast(Of TKey)()
                Add(key, NewObject(key))
            Next
        Else
            Dim currentKeys = GetKeys().Cast(Of TKey).ToArray
            Dim removeKeys = _dic.Keys.Except(currentKeys).ToArray
            For Each key As TKey In removeKeys
                Remove(key)
            Next
            ' After removal the cache holds only current keys, so with distinct keys equal sizes
            ' mean nothing is missing and the add pass is skipped.
            If currentKeys.Length <> _dic.Count Then
                Dim addKeys = currentKeys.Except(_dic.Keys)
                For Each key As TKey In addKeys
                    Add(key, NewObject(key))
                Next
            End If
        End If
    End Sub

    Public ReadOnly Property Item(ByVal indexOrName As Object) As TValue
        Get
            Dim key = GetKey(indexOrName)
            Dim value As TValue
            ' On a miss the cache is refreshed once; if the key is still absent, Dictionary.Item
            ' throws KeyNotFoundException.
            If Not _dic.TryGetValue(key, value) Then
                RefreshCollection()
                value = _dic.Item(key)
            End If
            Return value
        End Get
    End Property

    Public MustOverride Function GetKey(ByVal indexOrName As Object) As TKey
    Public MustOverride Function NewObject(ByVal obj As TKey) As TValue

    ''' <summary>
    ''' Boxes the argument and routes to the Object overload, so index and name lookups share one
    ''' path.
    ''' </summary>
    Public ReadOnly Property Item(ByVal index As Integer) As TValue
        Get
            Return Item(CType(index, Object))
        End Get
    End Property

    Public ReadOnly Property Item(ByVal name As String) As TValue
        Get
            Return Item(CType(name, Object))
        End Get
    End Property

    Public MustOverride Sub Refresh() Implements IDAOCollection(Of TValue).Refresh

    Public MustOverride ReadOnly Property Count() As Integer

    Public MustOverride Function GetKeys() As IEnumerable

End Class
