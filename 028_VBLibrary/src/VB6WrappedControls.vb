' VB6 controls that the designer built around a .NET control it made beside them (ListView, Toolbar): the wrapper
' gives the VB6 members (ListItems, ColumnHeaders, Buttons ...) and raises the VB6 events of the control it wraps.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports VBLibrary.Events
Imports VBLibrary.MSComctlLib

''' <summary>An invisible placeholder on the form that stands for the .NET control it wraps.</summary>
Public MustInherit Class VB6ControlWrapper
    Inherits Control
    Implements IVB6Control, ISupportInitialize

    ''' <summary>
    ''' The .NET control shown on the form. It is Nothing until a subclass assigns it, and the Left,
    ''' Top, Width and Height members need it to be set.
    ''' </summary>
    Private _wrapped As Control

    ''' <summary>
    ''' The placeholder is hidden through MyBase.Visible, since the shadowing Visible property below
    ''' acts only on the wrapped control.
    ''' </summary>
    Protected Sub New()
        MyBase.New()
        MyBase.Visible = False
    End Sub

    ''' <summary>The .NET control that is shown.</summary>
    Protected Property WrappedControl As Control
        Get
            Return _wrapped
        End Get
        Set(value As Control)
            ' Handlers come off the old control before the new one is hooked. A replaced control
            ' therefore stops raising this wrapper's events, and assigning the same control again
            ' does not hook it twice. Assigning Nothing only unhooks.
            If _wrapped IsNot Nothing Then
                RemoveHandler _wrapped.KeyDown, AddressOf Wrapped_KeyDown
                RemoveHandler _wrapped.KeyPress, AddressOf Wrapped_KeyPress
                RemoveHandler _wrapped.MouseDown, AddressOf Wrapped_MouseDown
                RemoveHandler _wrapped.MouseUp, AddressOf Wrapped_MouseUp
                RemoveHandler _wrapped.DoubleClick, AddressOf Wrapped_DoubleClick
                RemoveHandler _wrapped.Click, AddressOf Wrapped_Click
            End If
            _wrapped = value
            If value IsNot Nothing Then
                AddHandler value.KeyDown, AddressOf Wrapped_KeyDown
                AddHandler value.KeyPress, AddressOf Wrapped_KeyPress
                AddHandler value.MouseDown, AddressOf Wrapped_MouseDown
                AddHandler value.MouseUp, AddressOf Wrapped_MouseUp
                AddHandler value.DoubleClick, AddressOf Wrapped_DoubleClick
                AddHandler value.Click, AddressOf Wrapped_Click
            End If
        End Set
    End Property

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    ''' <summary>
    ''' These VB6-signature events hide the base Control events for callers of the wrapper.
    ''' </summary>
    Public Shadows Event Click As VB6EventHandler
    Public Event DblClick As VB6EventHandler
    Public Shadows Event KeyDown As VB6KeyEventHandler
    Public Shadows Event KeyPress As VB6KeyPressEventHandler
    Public Shadows Event MouseDown As VB6MouseEventHandler
    Public Shadows Event MouseUp As VB6MouseEventHandler

    ''' <summary>
    ''' Each handler passes the wrapped control's event on through the shared dispatch helpers,
    ''' under the wrapper's own identity (Me) and the VB6 event name.
    ''' </summary>
    Private Sub Wrapped_KeyDown(sender As Object, e As KeyEventArgs)
        VB6ControlSupport.RaiseKey(Me, "KeyDown", e)
    End Sub

    Private Sub Wrapped_KeyPress(sender As Object, e As KeyPressEventArgs)
        VB6ControlSupport.RaiseKeyPress(Me, e)
    End Sub

    Private Sub Wrapped_MouseDown(sender As Object, e As MouseEventArgs)
        RaiseMouse("MouseDown", e)
    End Sub

    Private Sub Wrapped_MouseUp(sender As Object, e As MouseEventArgs)
        RaiseMouse("MouseUp", e)
    End Sub

    Private Sub RaiseMouse(eventName As String, e As MouseEventArgs)
        ' ModifierKeys is read at the moment the event is handled, not taken from the event args.
        ' Pixel coordinates become twips by scaling: if TwipsPerPixelX is 15, e.X = 10 gives x =
        ' 150.
        Dim button As Short = VB6Utils.ToVB6Button(e.Button), shift As Short = VB6Utils.ToVB6Shift(ModifierKeys)
        Dim x As Single = e.X * VB6Utils.TwipsPerPixelX, y As Single = e.Y * VB6Utils.TwipsPerPixelY
        VB6MouseEventDispatcher.Raise(Me, eventName, button, shift, x, y)
    End Sub

    Private Sub Wrapped_DoubleClick(sender As Object, e As EventArgs)
        VB6EventDispatcher.Raise(Me, "DblClick")
    End Sub

    Private Sub Wrapped_Click(sender As Object, e As EventArgs)
        VB6EventDispatcher.Raise(Me, "Click")
    End Sub

    ''' <summary>Visibility, position and size are those of the wrapped control (position and size in twips).</summary>
    Public Shadows Property Visible As Boolean
        Get
            ' With no wrapped control, Visible reads False while Enabled reads True, and neither
            ' setter does anything.
            Return _wrapped IsNot Nothing AndAlso _wrapped.Visible
        End Get
        Set(value As Boolean)
            If _wrapped IsNot Nothing Then _wrapped.Visible = value
        End Set
    End Property

    Public Shadows Property Enabled As Boolean
        Get
            Return _wrapped Is Nothing OrElse _wrapped.Enabled
        End Get
        Set(value As Boolean)
            If _wrapped IsNot Nothing Then _wrapped.Enabled = value
        End Set
    End Property

    Public Shadows Property Left As Single
        Get
            ' Left, Top, Width and Height all convert through VB6ControlSupport. The first flag is
            ' True for the horizontal members, Left and Width. The second flag is True for the
            ' size members, Width and Height. None of them checks for Nothing, so the wrapped
            ' control must be set first.
            Return VB6ControlSupport.FromPixels(_wrapped, _wrapped.Left, True, False)
        End Get
        Set(value As Single)
            _wrapped.Left = VB6ControlSupport.ToPixels(_wrapped, value, True, False)
        End Set
    End Property

    Public Shadows Property Top As Single
        Get
            Return VB6ControlSupport.FromPixels(_wrapped, _wrapped.Top, False, False)
        End Get
        Set(value As Single)
            _wrapped.Top = VB6ControlSupport.ToPixels(_wrapped, value, False, False)
        End Set
    End Property

    Public Shadows Property Width As Single
        Get
            Return VB6ControlSupport.FromPixels(_wrapped, _wrapped.Width, True, True)
        End Get
        Set(value As Single)
            _wrapped.Width = VB6ControlSupport.ToPixels(_wrapped, value, True, True)
        End Set
    End Property

    Public Shadows Property Height As Single
        Get
            Return VB6ControlSupport.FromPixels(_wrapped, _wrapped.Height, False, True)
        End Get
        Set(value As Single)
            _wrapped.Height = VB6ControlSupport.ToPixels(_wrapped, value, False, True)
        End Set
    End Property

    ''' <summary>
    ''' Focus goes to the shown control, not to the hidden placeholder.
    ''' </summary>
    Public Sub SetFocus()
        If _wrapped IsNot Nothing Then _wrapped.Focus()
    End Sub

    <DefaultValue(0), Category("Misc")>
    Public Property HelpContextID As Integer

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Index As Short Implements IVB6Component.Index
        Get
            ' The index is looked up for the wrapper itself, not for the wrapped control.
            Return VB6Utils.GetControlIndex(Me)
        End Get
    End Property

    Private Property IVB6Component_Name As String Implements IVB6Component.Name
        Get
            ' The VB6 Name is the placeholder's own Name.
            Return Name
        End Get
        Set(value As String)
            Name = value
        End Set
    End Property

    Private ReadOnly Property IVB6Component_Parent As Object Implements IVB6Component.Parent
        Get
            ' For VB6, Parent is the form that holds the placeholder.
            Return FindForm()
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Container As Object Implements IVB6Control.Container
        Get
            ' Reads and moves the wrapped control when there is one, so the shown control changes
            ' parent while the placeholder stays where it is. A value that is not a Control makes
            ' CType throw, and Nothing detaches the control.
            Return If(_wrapped, Me).Parent
        End Get
        Set(value As Object)
            Dim target As Control = If(_wrapped, Me)
            target.Parent = CType(value, Control)
        End Set
    End Property

End Class

''' <summary>VB6 ListView (MSComctlLib) over a .NET ListView.</summary>
<VB6Object("MSComctlLib.ListView")>
Public Class VB6ListView
    Inherits VB6ControlWrapper

    ''' <summary>
    ''' WithEvents lets the Handles clauses below follow whichever ListView is assigned.
    ''' </summary>
    Private WithEvents _listView As ListView
    ''' <summary>
    ''' The VB6 image lists are kept as assigned so the getters can return them; the ListView holds
    ''' only their .NET ImageList.
    ''' </summary>
    Private _smallIcons, _icons As VB6ImageList

    <Browsable(False)>
    Public Property ListView As ListView
        Get
            Return _listView
        End Get
        Set(value As ListView)
            ' Both must be set. _listView drives the ListView-only members and events, and
            ' WrappedControl hooks the common VB6 events and the twips layout.
            _listView = value
            WrappedControl = value
        End Set
    End Property

    Public ReadOnly Property ListItems As VB6ListItems
        Get
            ' Each call returns a new view over the same ListView. The view keeps nothing of its
            ' own, so a change made through any instance shows in all of them.
            Return New VB6ListItems(_listView)
        End Get
    End Property

    Public ReadOnly Property ColumnHeaders As VB6ColumnHeaders
        Get
            ' Like ListItems, this is a new view over the live Columns collection.
            Return New VB6ColumnHeaders(_listView)
        End Get
    End Property

    Public Property SelectedItem As VB6ListItem
        Get
            ' Prefers the focused row when it is also selected, then the first selected row, and
            ' gives Nothing when nothing is selected. For example, with rows 2 and 5 selected and
            ' focus on 5, it gives row 5.
            If _listView.FocusedItem IsNot Nothing AndAlso _listView.FocusedItem.Selected Then Return New VB6ListItem(_listView.FocusedItem)
            If _listView.SelectedItems.Count = 0 Then Return Nothing
            Return New VB6ListItem(_listView.SelectedItems(0))
        End Get
        Set(value As VB6ListItem)
            ' Clearing first leaves only the given row selected, even with MultiSelect on; Nothing
            ' just clears the selection. Selecting here raises ItemSelectionChanged and so
            ' ItemClick.
            _listView.SelectedItems.Clear()
            If value IsNot Nothing Then
                value.Object.Selected = True
                value.Object.Focused = True
            End If
        End Set
    End Property

    Public Property View As Integer
        Get
            ' VB6 values 0 to 3 map to LargeIcon, SmallIcon, List and Details. Any other .NET
            ' view, Tile included, reads as 3.
            Select Case _listView.View
                Case Windows.Forms.View.LargeIcon : Return 0
                Case Windows.Forms.View.SmallIcon : Return 1
                Case Windows.Forms.View.List : Return 2
                Case Else : Return 3
            End Select
        End Get
        Set(value As Integer)
            ' Any number outside 0 to 2, such as 3 or 7, sets Details.
            _listView.View = If(value = 0, Windows.Forms.View.LargeIcon, If(value = 1, Windows.Forms.View.SmallIcon, If(value = 2, Windows.Forms.View.List, Windows.Forms.View.Details)))
        End Set
    End Property

    Public Property MultiSelect As Boolean
        Get
            Return _listView.MultiSelect
        End Get
        Set(value As Boolean)
            _listView.MultiSelect = value
        End Set
    End Property

    Public Property FullRowSelect As Boolean
        Get
            Return _listView.FullRowSelect
        End Get
        Set(value As Boolean)
            _listView.FullRowSelect = value
        End Set
    End Property

    Public Property GridLines As Boolean
        Get
            Return _listView.GridLines
        End Get
        Set(value As Boolean)
            _listView.GridLines = value
        End Set
    End Property

    Public Property Sorted As Boolean
        Get
            ' Descending also counts as sorted. Setting True always chooses Ascending.
            Return _listView.Sorting <> SortOrder.None
        End Get
        Set(value As Boolean)
            _listView.Sorting = If(value, SortOrder.Ascending, SortOrder.None)
        End Set
    End Property

    Public Property LabelEdit As LabelEditConstants
        Get
            ' Only tvwAutomatic turns .NET label editing on and any other value turns it off; off
            ' reads back as tvwManual.
            Return If(_listView.LabelEdit, LabelEditConstants.tvwAutomatic, LabelEditConstants.tvwManual)
        End Get
        Set(value As LabelEditConstants)
            _listView.LabelEdit = (value = LabelEditConstants.tvwAutomatic)
        End Set
    End Property

    Public Property SmallIcons As VB6ImageList
        Get
            Return _smallIcons
        End Get
        Set(value As VB6ImageList)
            _smallIcons = value
            ' Assigning Nothing clears the ListView's small image list.
            _listView.SmallImageList = If(value Is Nothing, Nothing, value.ImageList)
        End Set
    End Property

    Public Property Icons As VB6ImageList
        Get
            Return _icons
        End Get
        Set(value As VB6ImageList)
            _icons = value
            _listView.LargeImageList = If(value Is Nothing, Nothing, value.ImageList)
        End Set
    End Property

    Public Event ItemClick As VB6ListItemEventHandler
    Public Event ColumnClick As VB6ColumnHeaderEventHandler

    Private Sub _listView_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles _listView.ItemSelectionChanged
        ' Only rows that become selected raise ItemClick; deselections raise nothing.
        If e.IsSelected Then RaiseEvent ItemClick(New VB6ListItem(e.Item))
    End Sub

    Private Sub _listView_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles _listView.ColumnClick
        ' e.Column is the 0-based position in Columns, and the wrapper's Index reports it 1-based.
        RaiseEvent ColumnClick(New VB6ColumnHeader(_listView.Columns(e.Column)))
    End Sub

End Class

''' <summary>
''' The signatures of ItemClick and ColumnClick pass the VB6 object as the only argument, with no
''' sender.
''' </summary>
Public Delegate Sub VB6ListItemEventHandler(Item As VB6ListItem)
Public Delegate Sub VB6ColumnHeaderEventHandler(ColumnHeader As VB6ColumnHeader)

''' <summary>VB6 ListItems: the rows of a ListView, 1-based, by number or key.</summary>
<VB6Object("MSComctlLib.ListItems", DefaultMember:="Item")>
Public Class VB6ListItems
    Implements IEnumerable(Of VB6ListItem)

    ''' <summary>
    ''' The live ListView; every member works on its Items directly.
    ''' </summary>
    Private ReadOnly _listView As ListView

    Friend Sub New(listView As ListView)
        _listView = listView
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return _listView.Items.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(indexOrKey As Object) As VB6ListItem
        Get
            ' A String is a key: Items(key) gives Nothing when no row has that Name, and that
            ' raises 35601. Anything else is converted with CInt and checked as 1-based. With 3
            ' rows, 1 to 3 map to Items(0) to Items(2), and 0 or 4 raise 35600.
            If TypeOf indexOrKey Is String Then
                Dim found As ListViewItem = _listView.Items(CStr(indexOrKey))
                If found Is Nothing Then Err.Raise(35601, , "Element not found")
                Return New VB6ListItem(found)
            End If
            Dim i As Integer = CInt(indexOrKey)
            If i < 1 OrElse i > _listView.Items.Count Then Err.Raise(35600, , "Index out of bounds")
            Return New VB6ListItem(_listView.Items(i - 1))
        End Get
    End Property

    ''' <summary>VB6 ListItems.Add(index, key, text, icon, smallIcon): index -1 (or missing) adds at the end.</summary>
    Public Function Add(Optional index As Integer = -1, Optional key As String = Nothing, Optional text As String = Nothing, Optional icon As Object = Nothing, Optional smallIcon As Object = Nothing) As VB6ListItem
        ' A missing text or key becomes "", so the row always has a Name that is not Nothing.
        Dim lvi As New ListViewItem(If(text, "")) With {.Name = If(key, "")}
        ' A positive index inserts before that 1-based position, so Add(1) puts the row first; 0
        ' or the default -1 appends.
        If index > 0 Then _listView.Items.Insert(index - 1, lvi) Else _listView.Items.Add(lvi)
        Dim item As New VB6ListItem(lvi)
        ' A missing icon or a 0 leaves the row's image unset. SmallIcon is applied before Icon and
        ' both write the same ImageKey or ImageIndex, so when both are given the row keeps the
        ' Icon value.
        If smallIcon IsNot Nothing AndAlso Not (IsNumeric(smallIcon) AndAlso CInt(smallIcon) = 0) Then item.SmallIcon = smallIcon
        If icon IsNot Nothing AndAlso Not (IsNumeric(icon) AndAlso CInt(icon) = 0) Then item.Icon = icon
        Return item
    End Function

    Public Sub Remove(indexOrKey As Object)
        ' Looks the row up through Item, so an unknown key or an out-of-range index raises the
        ' same errors.
        _listView.Items.Remove(Item(indexOrKey).Object)
    End Sub

    Public Sub Clear()
        _listView.Items.Clear()
    End Sub

    Public Function GetEnumerator() As IEnumerator(Of VB6ListItem) Implements IEnumerable(Of VB6ListItem).GetEnumerator
        ' The rows are copied into a list first, so a For Each loop runs over the rows as they
        ' were, even if the loop adds or removes rows.
        Return _listView.Items.Cast(Of ListViewItem)().Select(Function(i) New VB6ListItem(i)).ToList().GetEnumerator()
    End Function

    Private Function IEnumerable_GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return GetEnumerator()
    End Function
End Class

''' <summary>A row of a VB6 ListView (over its ListViewItem: two of them over one row are the same row).</summary>
<VB6Object("MSComctlLib.ListItem", DefaultMember:="Text")>
Public Class VB6ListItem

    ''' <summary>
    ''' The wrapped row. Many VB6ListItem instances can share it, and equality is judged by it.
    ''' </summary>
    Friend ReadOnly [Object] As ListViewItem
    Private _icon, _smallIcon As Object

    Friend Sub New(item As ListViewItem)
        [Object] = item
    End Sub

    Public Property Text As String
        Get
            Return [Object].Text
        End Get
        Set(value As String)
            [Object].Text = value
        End Set
    End Property

    Public Property Key As String
        Get
            Return [Object].Name
        End Get
        Set(value As String)
            [Object].Name = value
        End Set
    End Property

    Public Property Tag As Object
        Get
            Return [Object].Tag
        End Get
        Set(value As Object)
            [Object].Tag = value
        End Set
    End Property

    ''' <summary>1-based.</summary>
    Public ReadOnly Property Index As Integer
        Get
            ' ListViewItem.Index is -1 for a row that is not in a ListView, which reads here as 0.
            Return [Object].Index + 1
        End Get
    End Property

    Public Property Selected As Boolean
        Get
            Return [Object].Selected
        End Get
        Set(value As Boolean)
            [Object].Selected = value
        End Set
    End Property

    Public Property Checked As Boolean
        Get
            Return [Object].Checked
        End Get
        Set(value As Boolean)
            [Object].Checked = value
        End Set
    End Property

    Public Property ForeColor As Color
        Get
            Return [Object].ForeColor
        End Get
        Set(value As Color)
            [Object].ForeColor = value
        End Set
    End Property

    ''' <summary>The text of a column after the first (1-based).</summary>
    Public Property SubItems(index As Integer) As String
        Get
            ' The index reaches the .NET SubItems unchanged. There, SubItems(0) is the row's own
            ' text, so index 1 is the first column after it. Past the end the getter gives "".
            If index < [Object].SubItems.Count Then Return [Object].SubItems(index).Text
            Return ""
        End Get
        Set(value As String)
            ' Pads with empty subitems up to the index. A row with only its text has one subitem,
            ' so setting SubItems(3) adds three and then SubItems(3) exists.
            Do While [Object].SubItems.Count <= index
                [Object].SubItems.Add("")
            Loop
            [Object].SubItems(index).Text = value
        End Set
    End Property

    Public ReadOnly Property ListSubItems As VB6ListSubItems
        Get
            Return New VB6ListSubItems([Object])
        End Get
    End Property

    Public Property SmallIcon As Object
        Get
            Return _smallIcon
        End Get
        Set(value As Object)
            _smallIcon = value
            ' A String picks the image by key. Anything else is taken as a 1-based number, so 2
            ' sets ImageIndex 1, and a non-numeric value makes CInt throw.
            If TypeOf value Is String Then [Object].ImageKey = CStr(value) Else [Object].ImageIndex = CInt(value) - 1
        End Set
    End Property

    Public Property Icon As Object
        Get
            Return _icon
        End Get
        Set(value As Object)
            _icon = value
            ' Uses the same mapping as SmallIcon, writing the row's single ImageKey or ImageIndex.
            If TypeOf value Is String Then [Object].ImageKey = CStr(value) Else [Object].ImageIndex = CInt(value) - 1
        End Set
    End Property

    Public Sub EnsureVisible()
        [Object].EnsureVisible()
    End Sub

    ''' <summary>
    ''' Two wrappers are equal when they wrap the same ListViewItem. GetHashCode uses that item too,
    ''' so wrappers work as dictionary keys.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
        Dim other = TryCast(obj, VB6ListItem)
        Return other IsNot Nothing AndAlso other.[Object] Is [Object]
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return [Object].GetHashCode()
    End Function
End Class

''' <summary>VB6 ListSubItems of a row (1-based).</summary>
<VB6Object("MSComctlLib.ListSubItems")>
Public Class VB6ListSubItems
    Private ReadOnly _item As ListViewItem

    Friend Sub New(item As ListViewItem)
        _item = item
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            ' SubItems(0) is the row's text and is not counted, so a row with two extra columns
            ' gives 2.
            Return _item.SubItems.Count - 1
        End Get
    End Property

    Default Public ReadOnly Property Item(index As Integer) As VB6ListSubItem
        Get
            ' The index is passed unchanged, so Item(1) is the first column after the text, which
            ' matches Count.
            Return New VB6ListSubItem(_item.SubItems(index))
        End Get
    End Property

    Public Function Add(Optional index As Object = Nothing, Optional key As String = Nothing, Optional text As String = Nothing, Optional reportIcon As Object = Nothing, Optional toolTipText As String = Nothing) As VB6ListSubItem
        ' Always appends at the end, with a missing text or key stored as "".
        Dim sub6 As New ListViewItem.ListViewSubItem(_item, If(text, "")) With {.Name = If(key, "")}
        _item.SubItems.Add(sub6)
        Return New VB6ListSubItem(sub6)
    End Function
End Class

<VB6Object("MSComctlLib.ListSubItem", DefaultMember:="Text")>
Public Class VB6ListSubItem
    Private ReadOnly _subItem As ListViewItem.ListViewSubItem

    Friend Sub New(subItem As ListViewItem.ListViewSubItem)
        _subItem = subItem
    End Sub

    Public Property Text As String
        Get
            Return _subItem.Text
        End Get
        Set(value As String)
            _subItem.Text = value
        End Set
    End Property

    Public Property ForeColor As Color
        Get
            Return _subItem.ForeColor
        End Get
        Set(value As Color)
            _subItem.ForeColor = value
        End Set
    End Property

    Public Property Tag As Object
        Get
            Return _subItem.Tag
        End Get
        Set(value As Object)
            _subItem.Tag = value
        End Set
    End Property
End Class

''' <summary>VB6 ColumnHeaders of a ListView (1-based).</summary>
<VB6Object("MSComctlLib.ColumnHeaders", DefaultMember:="Item")>
Public Class VB6ColumnHeaders
    Implements IEnumerable(Of VB6ColumnHeader)

    Private ReadOnly _listView As ListView

    Friend Sub New(listView As ListView)
        _listView = listView
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return _listView.Columns.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(indexOrKey As Object) As VB6ColumnHeader
        Get
            If TypeOf indexOrKey Is String Then Return New VB6ColumnHeader(_listView.Columns(CStr(indexOrKey)))
            ' Numbers are 1-based, so Item(1) is Columns(0). A String is looked up by the column's
            ' Name.
            Return New VB6ColumnHeader(_listView.Columns(CInt(indexOrKey) - 1))
        End Get
    End Property

    ''' <summary>VB6 ColumnHeaders.Add(index, key, text, width, alignment, icon); width in twips, -1 for the default.</summary>
    Public Function Add(Optional index As Integer = -1, Optional key As String = Nothing, Optional text As String = Nothing, Optional width As Single = -1, Optional alignment As Integer = 0, Optional icon As Object = Nothing) As VB6ColumnHeader
        ' Text and key default to "", as in ListItems.Add.
        Dim column As New ColumnHeader() With {.Text = If(text, ""), .Name = If(key, "")}
        ' Follows the same index rule as ListItems.Add: a positive index inserts before that
        ' 1-based position, and anything else appends.
        If index > 0 Then _listView.Columns.Insert(index - 1, column) Else _listView.Columns.Add(column)
        Dim header As New VB6ColumnHeader(column)
        ' A negative width, such as the default -1, keeps the ListView's default column width.
        If width >= 0 Then header.Width = width
        ' Any number other than the right and center constants becomes left alignment through the
        ' Alignment setter.
        header.Alignment = CType(alignment, ListColumnAlignmentConstants)
        Return header
    End Function

    Public Sub Clear()
        _listView.Columns.Clear()
    End Sub

    Public Function GetEnumerator() As IEnumerator(Of VB6ColumnHeader) Implements IEnumerable(Of VB6ColumnHeader).GetEnumerator
        Return _listView.Columns.Cast(Of ColumnHeader)().Select(Function(c) New VB6ColumnHeader(c)).ToList().GetEnumerator()
    End Function

    Private Function IEnumerable_GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return GetEnumerator()
    End Function
End Class

<VB6Object("MSComctlLib.ColumnHeader", DefaultMember:="Text")>
Public Class VB6ColumnHeader
    Private ReadOnly _column As ColumnHeader

    Friend Sub New(column As ColumnHeader)
        _column = column
    End Sub

    Public Property Text As String
        Get
            Return _column.Text
        End Get
        Set(value As String)
            _column.Text = value
        End Set
    End Property

    Public ReadOnly Property Index As Integer
        Get
            ' The 0-based .NET Index plus 1.
            Return _column.Index + 1
        End Get
    End Property

    Public Property Key As String
        Get
            Return _column.Name
        End Get
        Set(value As String)
            _column.Name = value
        End Set
    End Property

    ''' <summary>Width in twips.</summary>
    Public Property Width As Single
        Get
            ' Converted by TwipsPerPixelX alone. If it is 15, setting 1000 twips stores 67 pixels
            ' (1000 / 15 rounded by CInt), which reads back as 1005.
            Return _column.Width * VB6Utils.TwipsPerPixelX
        End Get
        Set(value As Single)
            _column.Width = CInt(value / VB6Utils.TwipsPerPixelX)
        End Set
    End Property

    Public Property Alignment As ListColumnAlignmentConstants
        Get
            ' Anything other than Right or Center maps to left, both when reading and when
            ' writing.
            Select Case _column.TextAlign
                Case HorizontalAlignment.Right : Return ListColumnAlignmentConstants.lvwColumnRight
                Case HorizontalAlignment.Center : Return ListColumnAlignmentConstants.lvwColumnCenter
                Case Else : Return ListColumnAlignmentConstants.lvwColumnLeft
            End Select
        End Get
        Set(value As ListColumnAlignmentConstants)
            Select Case value
                Case ListColumnAlignmentConstants.lvwColumnRight : _column.TextAlign = HorizontalAlignment.Right
                Case ListColumnAlignmentConstants.lvwColumnCenter : _column.TextAlign = HorizontalAlignment.Center
                Case Else : _column.TextAlign = HorizontalAlignment.Left
            End Select
        End Set
    End Property

    Public Property Tag As Object
        Get
            Return _column.Tag
        End Get
        Set(value As Object)
            _column.Tag = value
        End Set
    End Property
End Class

''' <summary>VB6 Toolbar (MSComctlLib) over a .NET ToolStrip; its buttons are 1-based.</summary>
<VB6Object("MSComctlLib.Toolbar")>
Public Class VB6Toolbar
    Inherits VB6ControlWrapper

    ''' <summary>
    ''' WithEvents lets ItemClicked follow whichever ToolStrip is assigned.
    ''' </summary>
    Private WithEvents _toolStrip As ToolStrip

    <Browsable(False)>
    Public Property ToolStrip As ToolStrip
        Get
            Return _toolStrip
        End Get
        Set(value As ToolStrip)
            ' As in VB6ListView, both the field and WrappedControl must be set for events and
            ' layout to reach the ToolStrip.
            _toolStrip = value
            WrappedControl = value
        End Set
    End Property

    Public Property ButtonHeight As Single
    Public Property ButtonWidth As Single

    Private _imageList As VB6ImageList

    Public Property ImageList As VB6ImageList
        Get
            Return _imageList
        End Get
        Set(value As VB6ImageList)
            _imageList = value
            ' The .NET list is passed on only when the ToolStrip is already set, so ToolStrip must
            ' be assigned before ImageList for the images to show.
            If _toolStrip IsNot Nothing Then _toolStrip.ImageList = If(value Is Nothing, Nothing, value.ImageList)
        End Set
    End Property

    Public ReadOnly Property Buttons As VB6Buttons
        Get
            ' A new view each time over the ToolStrip's live Items.
            Return New VB6Buttons(_toolStrip)
        End Get
    End Property

    Public Event ButtonClick As VB6ButtonEventHandler

    Private Sub _toolStrip_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles _toolStrip.ItemClicked
        ' Raised for any clicked item, with a VB6Button wrapping it.
        RaiseEvent ButtonClick(New VB6Button(e.ClickedItem))
    End Sub

End Class

''' <summary>
''' The signature of ButtonClick passes the clicked button as the only argument.
''' </summary>
Public Delegate Sub VB6ButtonEventHandler(Button As VB6Button)

<VB6Object("MSComctlLib.Buttons", DefaultMember:="Item")>
Public Class VB6Buttons
    Private ReadOnly _toolStrip As ToolStrip

    Friend Sub New(toolStrip As ToolStrip)
        _toolStrip = toolStrip
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return _toolStrip.Items.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(indexOrKey As Object) As VB6Button
        Get
            ' A String looks the item up by Name. Otherwise the number is 1-based, so Item(1) is
            ' Items(0).
            If TypeOf indexOrKey Is String Then Return New VB6Button(_toolStrip.Items(CStr(indexOrKey)))
            Return New VB6Button(_toolStrip.Items(CInt(indexOrKey) - 1))
        End Get
    End Property
End Class

''' <summary>A button of a VB6 Toolbar; Value is tbrPressed while it is checked.</summary>
<VB6Object("MSComctlLib.Button", DefaultMember:="Value")>
Public Class VB6Button
    Private ReadOnly _item As ToolStripItem

    Friend Sub New(item As ToolStripItem)
        _item = item
    End Sub

    ''' <summary>1-based.</summary>
    Public ReadOnly Property Index As Integer
        Get
            ' Gives 0 for an item that belongs to no ToolStrip, and otherwise its position in
            ' Owner.Items plus 1.
            Return If(_item.Owner Is Nothing, 0, _item.Owner.Items.IndexOf(_item) + 1)
        End Get
    End Property

    Public Property Key As String
        Get
            Return _item.Name
        End Get
        Set(value As String)
            _item.Name = value
        End Set
    End Property

    Public Property Caption As String
        Get
            Return _item.Text
        End Get
        Set(value As String)
            _item.Text = value
        End Set
    End Property

    Public Property Tag As Object
        Get
            Return _item.Tag
        End Get
        Set(value As Object)
            _item.Tag = value
        End Set
    End Property

    Public Property Enabled As Boolean
        Get
            Return _item.Enabled
        End Get
        Set(value As Boolean)
            _item.Enabled = value
        End Set
    End Property

    Public Property Visible As Boolean
        Get
            ' Uses Available rather than Visible, because Visible also reads False whenever the
            ' ToolStrip itself is hidden, while Available reports the item's own setting.
            Return _item.Available
        End Get
        Set(value As Boolean)
            _item.Available = value
        End Set
    End Property

    Public Property ToolTipText As String
        Get
            Return _item.ToolTipText
        End Get
        Set(value As String)
            _item.ToolTipText = value
        End Set
    End Property

    Public Property Value As ValueConstants
        Get
            ' Only a ToolStripButton has Checked, so any other item reads as tbrUnpressed and
            ' ignores the setter.
            Dim b = TryCast(_item, ToolStripButton)
            Return If(b IsNot Nothing AndAlso b.Checked, ValueConstants.tbrPressed, ValueConstants.tbrUnpressed)
        End Get
        Set(value As ValueConstants)
            Dim b = TryCast(_item, ToolStripButton)
            ' Only tbrPressed checks the button; every other value unchecks it.
            If b IsNot Nothing Then b.Checked = (value = ValueConstants.tbrPressed)
        End Set
    End Property
End Class
