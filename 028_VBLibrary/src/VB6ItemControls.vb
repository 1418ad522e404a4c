' Controls whose VB6 version has a collection of items (tabs, nodes, list items): the bases that keep VB6's 1-based,
' keyed items beside the .NET items, and the TabStrip.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports VBLibrary.Events

''' <summary>A VB6 item (tab, node ...) over its .NET item, in its collection.</summary>
Public MustInherit Class VB6ControlItemBase(Of TCollection, TItem As Class)

    ''' <summary>
    ''' The wrapped .NET item, fixed at construction; Object hands it out, and the tab strip's
    ''' RegisterItemEvents writes this wrapper's Tag onto it.
    ''' </summary>
    Private ReadOnly _item As TItem
    Private ReadOnly _collection As TCollection
    ''' <summary>
    ''' Tag lives in the wrapper; setting Tag changes only this field, so the .NET item's own Tag
    ''' changes only when RegisterItemEvents copies it across.
    ''' </summary>
    Private _tag As Object

    ''' <summary>
    ''' Protected, so only derived item types create wrappers; both arguments are stored as given,
    ''' with no check for Nothing.
    ''' </summary>
    Protected Sub New(item As TItem, collection As TCollection)
        _item = item
        _collection = collection
    End Sub

    ''' <summary>The .NET item.</summary>
    <Browsable(False)>
    Public ReadOnly Property [Object] As TItem
        Get
            Return _item
        End Get
    End Property

    Protected ReadOnly Property Collection As TCollection
        Get
            Return _collection
        End Get
    End Property

    ''' <summary>
    ''' Each item type supplies position and key; the collection base offers GetItemIndex
    ''' (base-adjusted position, -1 when absent) and ChangeItemKey (unique, case-insensitive key)
    ''' for working them out.
    ''' </summary>
    Public MustOverride ReadOnly Property Index As Short
    Public MustOverride Property Key As String

    Public Property Tag As Object
        Get
            Return _tag
        End Get
        Set(value As Object)
            _tag = value
        End Set
    End Property

End Class

''' <summary>A VB6 collection of items (1-based unless told otherwise, by number or by key) kept beside a .NET collection.</summary>
Public MustInherit Class VB6ControlItemCollectionBase(Of TControl, TItem As Class, TCollection As IList, TNetItem As Class)
    Implements IEnumerable(Of TItem)

    Private ReadOnly _control As TControl
    Private ReadOnly _collection As TCollection
    ''' <summary>
    ''' Number of the first item: with 1, FindItem maps indexOrKey 1 to position 0 of the .NET
    ''' collection.
    ''' </summary>
    Private ReadOnly _baseIndex As Integer
    ''' <summary>
    ''' Maps each .NET item to its VB6 wrapper; a .NET item with no entry here is left out by
    ''' ItemList, and FindItem returns Nothing for it.
    ''' </summary>
    Private ReadOnly _items As New Dictionary(Of TNetItem, TItem)()
    ''' <summary>
    ''' Key to wrapper, compared with OrdinalIgnoreCase, so "Tab1" and "TAB1" are the same key;
    ''' ChangeItemKey keeps at most one key per wrapper.
    ''' </summary>
    Private ReadOnly _keys As New Dictionary(Of String, TItem)(StringComparer.OrdinalIgnoreCase)

    Protected Sub New(control As TControl, collection As TCollection, baseIndex As Integer)
        _control = control
        _collection = collection
        _baseIndex = baseIndex
    End Sub

    Friend ReadOnly Property ParentControl As TControl
        Get
            Return _control
        End Get
    End Property

    Protected ReadOnly Property Collection As TCollection
        Get
            Return _collection
        End Get
    End Property

    Protected ReadOnly Property BaseIndex As Integer
        Get
            Return _baseIndex
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        Get
            ' Counts the .NET collection, so a .NET item with no wrapper counts here although
            ' ItemList leaves it out.
            Return _collection.Count
        End Get
    End Property

    ''' <summary>The items in the order of the .NET collection.</summary>
    Protected ReadOnly Property ItemList As List(Of TItem)
        Get
            ' A new list is built on every read, in .NET order and holding only items that have a
            ' wrapper; For Each runs over this copy, so Remove inside the loop does not disturb
            ' it.
            Dim result As New List(Of TItem)()
            For Each netItem As TNetItem In _collection
                Dim item As TItem = Nothing
                If _items.TryGetValue(netItem, item) Then result.Add(item)
            Next
            Return result
        End Get
    End Property

    ''' <summary>Checks an Add: the index must be in range and the key new (VB6 errors 35600 and 35602).</summary>
    Protected Sub OnAddItem(index As Integer, key As String)
        ' -1 means append; otherwise the number runs from BaseIndex to one past the last item,
        ' e.g. base 1 with 3 items accepts 1 to 4, and 4 adds at the end.
        If index <> -1 AndAlso (index < _baseIndex OrElse index > _collection.Count + _baseIndex) Then Err.Raise(35600, , "Index out of bounds")
        ' Nothing or "" skips the check, so any number of items may be keyless.
        If Not String.IsNullOrEmpty(key) AndAlso _keys.ContainsKey(key) Then Err.Raise(35602, , "Key is not unique in collection")
    End Sub

    Protected Sub UpdateTables(index As Integer, netItem As TNetItem, item As TItem)
        _items(netItem) = item
    End Sub

    Friend Function GetItemIndex(item As TItem) As Short
        ' Linear scan comparing wrappers by reference; with base 1 the item at position 2 yields
        ' 3, and an item not in the collection yields -1.
        For i As Integer = 0 To _collection.Count - 1
            Dim found As TItem = Nothing
            If _items.TryGetValue(CType(_collection(i), TNetItem), found) AndAlso found Is item Then Return CShort(i + _baseIndex)
        Next
        Return -1
    End Function

    ''' <summary>Gives an item a new key (error 35602 when another item has it) and returns the key.</summary>
    Friend Function ChangeItemKey(item As TItem, newKey As String) As String
        ' All keys of the item are dropped first (copied with ToList, since the dictionary cannot
        ' change while it is enumerated), so giving an item its own key again does not raise
        ' 35602.
        For Each pair In _keys.Where(Function(p) p.Value Is item).ToList()
            _keys.Remove(pair.Key)
        Next
        If Not String.IsNullOrEmpty(newKey) Then
            ' The old key is already gone here, so after error 35602 the item is left with no key.
            If _keys.ContainsKey(newKey) Then Err.Raise(35602, , "Key is not unique in collection")
            _keys(newKey) = item
        End If
        Return If(newKey, "")
    End Function

    ''' <summary>An item by its number or key (error 35600/35601 when there is none, unless told to return Nothing).</summary>
    Protected Function FindItem(indexOrKey As Object, returnNothing As Boolean) As TItem
        Dim found As TItem = Nothing
        ' Only a String is taken as a key, so "3" is looked up as a key while 3 is a position;
        ' with returnNothing a missing key gives Nothing.
        If TypeOf indexOrKey Is String Then
            If Not _keys.TryGetValue(CStr(indexOrKey), found) AndAlso Not returnNothing Then Err.Raise(35601, , "Element not found")
            Return found
        End If
        ' Anything else goes through CInt and the base, e.g. base 1 and indexOrKey 2 give position
        ' 1; a value CInt cannot convert raises a conversion error, not 35600.
        Dim i As Integer = CInt(indexOrKey) - _baseIndex
        If i < 0 OrElse i >= _collection.Count Then
            If Not returnNothing Then Err.Raise(35600, , "Index out of bounds")
            Return Nothing
        End If
        ' A position whose .NET item has no wrapper returns Nothing without an error.
        _items.TryGetValue(CType(_collection(i), TNetItem), found)
        Return found
    End Function

    Default Public ReadOnly Property Item(indexOrKey As Object) As TItem
        Get
            Return FindItem(indexOrKey, False)
        End Get
    End Property

    Public Overridable Sub Clear()
        _collection.Clear()
        _items.Clear()
        _keys.Clear()
    End Sub

    Public Overridable Sub Remove(indexOrKey As Object)
        ' An unknown item raises 35600 or 35601 before anything changes; then its key is freed and
        ' each .NET item mapped to this wrapper leaves both the table and the .NET collection.
        Dim item As TItem = FindItem(indexOrKey, False)
        ChangeItemKey(item, Nothing)
        For Each pair In _items.Where(Function(p) p.Value Is item).ToList()
            _items.Remove(pair.Key)
            _collection.Remove(pair.Key)
        Next
    End Sub

    Public Function GetEnumerator() As IEnumerator(Of TItem) Implements IEnumerable(Of TItem).GetEnumerator
        Return ItemList.GetEnumerator()
    End Function

    Private Function IEnumerable_GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return GetEnumerator()
    End Function

End Class

''' <summary>VB6 TabStrip (MSComctlLib): a row of tabs, 1-based, without pages of their own.</summary>
<VB6Object("MSComctlLib.TabStrip"), DefaultEvent("Click")>
Public Class VB6TabStrip
    Inherits TabControl
    Implements IVB6Control

    Private _tabs As VB6Tabs

    Public Sub New()
        MyBase.New()
    End Sub

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ObjectIsInitializing As Boolean

    ''' <summary>While True, selecting a tab raises no Click (the program moves the selection itself).</summary>
    Friend Property IgnoreClickEvents As Boolean

    Public ReadOnly Property Tabs As VB6Tabs
        Get
            ' Built on first access: each TabPage present at that moment is passed to VB6Tabs.Add;
            ' the loop runs once only, so pages put into TabPages directly later are not handled
            ' by it.
            If _tabs Is Nothing Then
                _tabs = New VB6Tabs(Me)
                For Each page As TabPage In TabPages
                    _tabs.Add(page)
                Next
            End If
            Return _tabs
        End Get
    End Property

    Public Property SelectedItem As VB6Tab
        Get
            If SelectedIndex < 0 Then Return Nothing
            ' SelectedIndex is 0-based, so the +1 gives the number passed to Tabs, e.g.
            ' SelectedIndex 0 reads Tabs(1).
            Return Tabs(SelectedIndex + 1)
        End Get
        Set(value As VB6Tab)
            ' The reverse of the getter, through the tab's Index; a Nothing value throws
            ' NullReferenceException.
            SelectedIndex = value.Index - 1
        End Set
    End Property

    Public Shadows Event Click As VB6EventHandler

    Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
        MyBase.OnSelectedIndexChanged(e)
        ' The base call comes first so .NET SelectedIndexChanged handlers run before the VB6
        ' Click, which is raised by name through VB6EventDispatcher unless either flag is set.
        If Not IgnoreClickEvents AndAlso Not ObjectIsInitializing Then VB6EventDispatcher.Raise(Me, "Click")
    End Sub

    ''' <summary>A tab of the strip starts or stops being part of it.</summary>
    Friend Sub RegisterItemEvents(tab As VB6Tab, register As Boolean)
        ' Registering copies the wrapper's Tag onto the .NET item; unregistering changes nothing.
        If register Then tab.Object.Tag = tab.Tag
    End Sub

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Index As Short Implements IVB6Component.Index
        Get
            Return VB6Utils.GetControlIndex(Me)
        End Get
    End Property

    Private Property IVB6Component_Name As String Implements IVB6Component.Name
        Get
            Return Name
        End Get
        Set(value As String)
            Name = value
        End Set
    End Property

    Private ReadOnly Property IVB6Component_Parent As Object Implements IVB6Component.Parent
        Get
            Return FindForm()
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Container As Object Implements IVB6Control.Container
        Get
            Return MyBase.Parent
        End Get
        Set(value As Object)
            ' A value that is not a Control raises InvalidCastException; Nothing takes the strip
            ' off its container.
            MyBase.Parent = CType(value, Control)
        End Set
    End Property

End Class
