' Gives a public, read-mostly face to an IDAOCollection: enumeration, Count, Refresh and the Item
' lookups all forward to the wrapped object, while Add and Remove are Friend, so only this
' assembly can change the contents.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<DefaultProperty("Item")>
<DebuggerDisplay("Count={Count}")>
Public MustInherit Class DAOCollection(Of T)
    Inherits InfiniteLifetimeMarshalByRefObject
    Implements IEnumerable(Of T)

#Region "Fields and Initialization"
    Private ReadOnly _col As IDAOCollection(Of T)

    ''' <summary>
    ''' The wrapped collection is fixed at construction and holds all state.
    ''' </summary>
    Friend Sub New(ByVal col As IDAOCollection(Of T))
        _col = col
    End Sub
#End Region

    Friend Sub Add(ByVal key As Object, ByVal value As T)
        _col.Add(key, value)
    End Sub

    Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
        Return _col.GetEnumerator()
    End Function

    Private Function IEnumerable_GetEnumerator() As System.Collections.IEnumerator Implements IEnumerable.GetEnumerator
        Return GetEnumerator()
    End Function

    Public Sub Refresh()
        _col.Refresh()
    End Sub

    Friend Sub Remove(ByVal key As Object)
        _col.Remove(key)
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return _col.Count
        End Get
    End Property

    ''' <summary>
    ''' DispId 0 makes this Object overload the default member seen from COM.
    ''' </summary>
    <DispId(0)>
    Default Public ReadOnly Property Item(ByVal indexOrName As Object) As T
        Get
            Return _col(indexOrName)
            'Note: support both index and name of the object.
        End Get
    End Property

    ''' <summary>
    ''' The typed overloads let VB pick the lookup at compile time when the argument is an Integer
    ''' or a String.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal index As Integer) As T
        Get
            Return _col(index)
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal name As String) As T
        Get
            Return _col(name)
        End Get
    End Property
End Class
