' Adapts a VB6ControlCollection to ISUCollection(Of Object), which takes in the IList and
' ICollection members. Reads by index or key, Count and enumeration go straight to the wrapped
' collection. Add and Remove cast their argument to a Windows Forms Control. Insert, CopyTo and
' the index setter throw NotSupportedException.
Imports System.Collections
Imports VBLibrary

Friend NotInheritable Class SUControlCollection
    Implements ISUCollection(Of Object)

    ''' <summary>
    ''' The wrapped collection is the one passed in, so every change made here shows in it.
    ''' </summary>
    Private ReadOnly _controls As VB6ControlCollection

    Sub New(controls As VB6ControlCollection)
        _controls = controls
    End Sub


    ReadOnly Property Count() As Integer Implements ICollection.Count
        Get
            Return _controls.Count
        End Get
    End Property

    Public ReadOnly Property IsFixedSize() As Boolean Implements IList.IsFixedSize
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property IsReadOnly() As Boolean Implements IList.IsReadOnly
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
        Get
            ' SyncRoot is Nothing, so callers cannot lock on this collection.
            Return Nothing
        End Get
    End Property

    Public Property Item(index As Integer) As Object Implements IList.Item
        Get
            Return _controls(index)
        End Get
        Set(value As Object)
            ' A control cannot be replaced in place by index.
            Throw New NotSupportedException
        End Set
    End Property

    Public ReadOnly Property Item(key As String) As Object Implements ISUCollection(Of Object).Item
        Get
            Return _controls(key)
        End Get
    End Property

    Private ReadOnly Property ISUCollection_Item(index As Integer) As Object Implements ISUCollection(Of Object).Item
        Get
            Return _controls(index)
        End Get
    End Property


    Public Function Add(value As Object) As Integer Implements IList.Add
        ' A value that is not a Control makes CType throw InvalidCastException.
        _controls.Add(CType(value, Windows.Forms.Control))
        ' Returns the last position: with 2 controls before the add, Count becomes 3 and 2 is
        ' returned.
        Return _controls.Count - 1
    End Function

    Public Sub Clear() Implements IList.Clear
        ' Counting down keeps each index valid as the count shrinks. With 3 controls it removes 2,
        ' then 1, then 0; counting up, index 2 would be past the end after two removals.
        For x = _controls.Count - 1 To 0 Step -1
            _controls.Remove(x)
        Next
    End Sub

    Public Function Contains(value As Object) As Boolean Implements IList.Contains
        Return _controls.Contains(value)
    End Function

    Public Sub CopyTo(array As Array, index As Integer) Implements ICollection.CopyTo
        Throw New NotSupportedException
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return _controls.GetEnumerator
    End Function

    Public Function IndexOf(value As Object) As Integer Implements IList.IndexOf
        For x = 0 To _controls.Count - 1
            ' Matching uses Is, so only the same instance counts, and -1 means no match.
            If value Is _controls(x) Then Return x
        Next
        Return -1
    End Function

    Public Sub Insert(index As Integer, value As Object) Implements IList.Insert
        Throw New NotSupportedException
    End Sub

    Public Sub Remove(value As Object) Implements IList.Remove
        ' Removal is by the control's Name, so the value must be a Control.
        _controls.Remove(CType(value, Windows.Forms.Control).Name)
    End Sub

    Public Sub RemoveAt(index As Integer) Implements IList.RemoveAt
        _controls.Remove(index)
    End Sub


End Class
