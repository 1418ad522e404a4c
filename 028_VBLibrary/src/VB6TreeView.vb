' VB6 TreeView (MSComctlLib) over Windows Forms: Nodes with VB6's Add(relative, relationship, key, text, image),
' 1-based indexes and keys; nodes with Key, Image, Parent/Child/Next navigation; NodeClick; the VB6 input events.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports VBLibrary.Events
Imports VBLibrary.MSComctlLib

''' <summary>
''' A Windows Forms TreeView whose Nodes is replaced by a VB6Nodes collection. That collection keeps
''' a flat list of nodes in the order they were added, alongside the .NET parent/child hierarchy.
''' Selection, focus and mouse-up overrides decide when NodeClick is raised.
''' </summary>
<VB6Object("MSComctlLib.TreeView"), DefaultEvent("NodeClick")>
Public Class VB6TreeView
    Inherits TreeView
    Implements IVB6Control

    ''' <summary>
    ''' Created once in the constructor with a reference back to this tree, and returned by Nodes
    ''' for the tree's whole lifetime.
    ''' </summary>
    Private ReadOnly _nodes As VB6Nodes
    Private _imageList As VB6ImageList

    Public Sub New()
        MyBase.New()
        _nodes = New VB6Nodes(Me)
        ' Keeps the selected node highlighted while the tree does not have the focus.
        HideSelection = False
    End Sub

    ''' <summary>VB6's Nodes: every node of the tree, in the order they were added.</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property Nodes As VB6Nodes
        Get
            Return _nodes
        End Get
    End Property

    ''' <summary>The tree's own .NET nodes (the roots).</summary>
    Friend ReadOnly Property Nodes_ As TreeNodeCollection
        Get
            ' Nodes is shadowed, so this is the only way to reach the base root collection;
            ' VB6Nodes uses it to add roots and to clear the tree.
            Return MyBase.Nodes
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedItem As VB6Node
        Get
            ' A node that is not a VB6Node reads as Nothing here.
            Return TryCast(SelectedNode, VB6Node)
        End Get
        Set(value As VB6Node)
            ' The new selection reaches OnAfterSelect, so a selection made from code can raise
            ' NodeClick like a click does.
            SelectedNode = value
        End Set
    End Property

    ''' <summary>
    ''' Remembered so that the next assignment can reset the colours of the node highlighted before.
    ''' </summary>
    Private _dropHighlight As VB6Node

    ''' <summary>The node marked as drop target while something is dragged over the tree.</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DropHighlight As VB6Node
        Get
            Return _dropHighlight
        End Get
        Set(value As VB6Node)
            If _dropHighlight IsNot Nothing Then
                ' Color.Empty makes the node draw with the tree's colours again, so any colour it
                ' had before being highlighted is not restored.
                _dropHighlight.BackColor = Color.Empty
                _dropHighlight.ForeColor = Color.Empty
            End If
            _dropHighlight = value
            If value IsNot Nothing Then
                value.BackColor = SystemColors.Highlight
                value.ForeColor = SystemColors.HighlightText
            End If
        End Set
    End Property

    ''' <summary>
    ''' Keeps the VB6ImageList wrapper for the getter and gives the base control the ImageList
    ''' inside it; Nothing clears both.
    ''' </summary>
    Public Shadows Property ImageList As VB6ImageList
        Get
            Return _imageList
        End Get
        Set(value As VB6ImageList)
            _imageList = value
            MyBase.ImageList = If(value Is Nothing, Nothing, value.ImageList)
        End Set
    End Property

    Public Property LabelEdit As LabelEditConstants
        Get
            ' The base flag has two states, so every value other than tvwAutomatic is stored as
            ' manual editing.
            Return If(MyBase.LabelEdit, LabelEditConstants.tvwAutomatic, LabelEditConstants.tvwManual)
        End Get
        Set(value As LabelEditConstants)
            MyBase.LabelEdit = (value = LabelEditConstants.tvwAutomatic)
        End Set
    End Property

    Public Property LineStyle As TreeLineStyleConstants
        Get
            Return If(ShowRootLines, TreeLineStyleConstants.tvwRootLines, TreeLineStyleConstants.tvwTreeLines)
        End Get
        Set(value As TreeLineStyleConstants)
            ShowRootLines = (value = TreeLineStyleConstants.tvwRootLines)
        End Set
    End Property

    Public Property Style As TreeStyleConstants
        Get
            ' Bit 4 mirrors ShowLines, bit 2 mirrors ShowPlusMinus, and bit 1 is always set on
            ' read. With lines and plus/minus shown this gives 4 Or 2 Or 1 = 7; with neither it
            ' gives 1. The setter ignores bit 1, so setting 6 reads back as 7.
            Return CType((If(ShowLines, 4, 0)) Or (If(ShowPlusMinus, 2, 0)) Or 1, TreeStyleConstants)
        End Get
        Set(value As TreeStyleConstants)
            ShowLines = (value And 4) <> 0
            ShowPlusMinus = (value And 2) <> 0
        End Set
    End Property

    ''' <summary>Indentation of the levels (in pixels).</summary>
    Public Property Indentation As Single
        Get
            Return Indent
        End Get
        Set(value As Single)
            ' Indent takes whole pixels: CInt rounds half to even and the result is at least 1. So
            ' 0.4 gives 1, 19.5 gives 20 and 20.5 gives 20.
            Indent = Math.Max(1, CInt(value))
        End Set
    End Property

    ''' <summary>The node at a point of the tree (in the container's scale), Nothing when there is none.</summary>
    Public Function HitTest(x As Single, y As Single) As VB6Node
        ' Divides by the twips-per-pixel factors to get client pixels; with a factor of 15, x =
        ' 300 becomes pixel 20.
        Dim px As Integer = CInt(x / VB6Utils.TwipsPerPixelX), py As Integer = CInt(y / VB6Utils.TwipsPerPixelY)
        Return TryCast(GetNodeAt(px, py), VB6Node)
    End Function

    ''' <summary>
    ''' These handlers get only the node; each is raised after the base event, and only for VB6Node
    ''' instances.
    ''' </summary>
    Public Event NodeClick As VB6NodeEventHandler
    Public Event NodeCheck As VB6NodeEventHandler
    Public Event Expand As VB6NodeEventHandler
    Public Event Collapse As VB6NodeEventHandler

    Protected Overrides Sub OnNodeMouseClick(e As TreeNodeMouseClickEventArgs)
        MyBase.OnNodeMouseClick(e)
        ' Only a left click selects the clicked node here. This selection happens inside the base
        ' mouse-up handling, which is why OnAfterSelect checks _inMouseUp.
        If e.Button = MouseButtons.Left Then SelectedNode = e.Node
    End Sub

    ''' <summary>VB6 SingleSel: choosing a node expands it and collapses the branch of the node chosen before.</summary>
    <DefaultValue(False)>
    Public Property SingleSel As Boolean

    ''' <summary>
    ''' The node selected last, kept even when SingleSel is off, so that switching SingleSel on
    ''' starts from the real previous selection.
    ''' </summary>
    Private _singleSelNode As TreeNode

    Protected Overrides Sub OnAfterSelect(e As TreeViewEventArgs)
        If SingleSel AndAlso e.Node IsNot Nothing Then
            Dim previous As TreeNode = _singleSelNode
            ' Walks from the previous node up through its ancestors, collapsing each one that is
            ' not the new node or one of its ancestors. For example, with previous A/B/C and new
            ' A/D, C and B collapse and A stays open.
            Do While previous IsNot Nothing
                Dim n As TreeNode = e.Node
                ' Restarts from the new node for every ancestor checked, so the cost grows with
                ' the square of the depth.
                Do While n IsNot Nothing AndAlso n IsNot previous
                    n = n.Parent
                Loop
                If n Is Nothing Then previous.Collapse()
                previous = previous.Parent
            Loop
            ' Expanded after the collapsing, so the new node ends up open even if the loop closed
            ' one of its own ancestors' siblings' branches.
            e.Node.Expand()
        End If
        _singleSelNode = e.Node
        MyBase.OnAfterSelect(e)
        Dim node = TryCast(e.Node, VB6Node)
        ' No NodeClick while the tree is taking the focus. During one mouse-up the first selection
        ' of a node raises NodeClick and records it in _nodeClicked, so the second selection of
        ' that same node is skipped. Any other selection raises it normally.
        If node IsNot Nothing AndAlso Not _focusing AndAlso Not (_inMouseUp AndAlso node Is _nodeClicked) Then
            If _inMouseUp Then _nodeClicked = node
            RaiseEvent NodeClick(node)
        End If
    End Sub

    ''' <summary>
    ''' The tree that gets the focus with no node selected selects its first one (Mono's GotFocus handler): that is no
    ''' click, and raises no NodeClick (a click on another node would find the tree changed under the mouse).
    ''' </summary>
    Private _focusing As Boolean

    Protected Overrides Sub OnGotFocus(e As EventArgs)
        ' The flag is cleared in Finally, so an exception from the base handler cannot leave
        ' NodeClick switched off.
        _focusing = True
        Try
            MyBase.OnGotFocus(e)
        Finally
            _focusing = False
        End Try
    End Sub

    Protected Overrides Sub OnAfterCheck(e As TreeViewEventArgs)
        MyBase.OnAfterCheck(e)
        Dim node = TryCast(e.Node, VB6Node)
        If node IsNot Nothing Then RaiseEvent NodeCheck(node)
    End Sub

    Protected Overrides Sub OnAfterExpand(e As TreeViewEventArgs)
        MyBase.OnAfterExpand(e)
        Dim node = TryCast(e.Node, VB6Node)
        If node IsNot Nothing Then RaiseEvent Expand(node)
    End Sub

    Protected Overrides Sub OnAfterCollapse(e As TreeViewEventArgs)
        MyBase.OnAfterCollapse(e)
        Dim node = TryCast(e.Node, VB6Node)
        If node IsNot Nothing Then RaiseEvent Collapse(node)
    End Sub

#Region "VB6 control members"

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

    ''' <summary>
    ''' IVB6Component.Parent is the form, while Container is the control that directly holds the
    ''' tree.
    ''' </summary>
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
            ' CType throws for a value that is not a Control; Nothing takes the tree out of its
            ' container.
            MyBase.Parent = CType(value, Control)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property hWnd As Integer
        Get
            Return VB6Utils.GetControlHandle(Me)
        End Get
    End Property

    <DefaultValue(0), Category("Misc")>
    Public Property HelpContextID As Integer

    Public Sub SetFocus()
        Focus()
    End Sub

    ''' <summary>
    ''' These hide the .NET events with VB6 signatures. The overrides below pass each event's name
    ''' as text to VB6ControlSupport after the base event has run, so .NET handlers run first.
    ''' </summary>
    Public Shadows Event KeyDown As VB6KeyEventHandler
    Public Shadows Event KeyPress As VB6KeyPressEventHandler
    Public Shadows Event KeyUp As VB6KeyEventHandler
    Public Shadows Event MouseDown As VB6MouseEventHandler
    Public Shadows Event MouseMove As VB6MouseEventHandler
    Public Shadows Event MouseUp As VB6MouseEventHandler
    Public Event DblClick As VB6EventHandler
    Public Shadows Event DragDrop As VB6DragDropEventHandler
    Public Shadows Event DragOver As VB6DragOverEventHandler

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        VB6ControlSupport.RaiseKey(Me, "KeyDown", e)
    End Sub

    Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
        MyBase.OnKeyUp(e)
        VB6ControlSupport.RaiseKey(Me, "KeyUp", e)
    End Sub

    Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        VB6ControlSupport.RaiseKeyPress(Me, e)
    End Sub

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        VB6ControlSupport.RaiseMouse(Me, "MouseDown", e)
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        VB6ControlSupport.RaiseMouse(Me, "MouseMove", e)
    End Sub

    ''' <summary>
    ''' Mono raises a mouse click's Click before its mouse-up handler selects the clicked node; Click waits for that, so
    ''' that it sees the node selected, as on Windows. The node is selected twice in that handler (OnNodeMouseClick, then
    ''' Mono): one click raises one NodeClick.
    ''' </summary>
    Private _clickPending As EventArgs
    ''' <summary>
    ''' True only while the base OnMouseUp runs; it lets OnAfterSelect recognise selections made by
    ''' the mouse-up handling.
    ''' </summary>
    Private _inMouseUp As Boolean
    ''' <summary>
    ''' The node whose NodeClick was already raised in the current mouse-up; it is cleared when that
    ''' mouse-up ends.
    ''' </summary>
    Private _nodeClicked As TreeNode

    Protected Overrides Sub OnClick(e As EventArgs)
        ' Mono is detected by the presence of the Mono.Runtime type. Only mouse-raised clicks are
        ' held back; a Click raised with plain EventArgs goes through at once.
        If TypeOf e Is MouseEventArgs AndAlso Type.GetType("Mono.Runtime") IsNot Nothing Then
            _clickPending = e
        Else
            MyBase.OnClick(e)
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        _inMouseUp = True
        Try
            MyBase.OnMouseUp(e)
        Finally
            ' Reset in Finally so that a failing base handler cannot suppress the NodeClick of a
            ' later click.
            _inMouseUp = False
            _nodeClicked = Nothing
        End Try
        ' The held click is replayed after the base handler has selected the node and before the
        ' VB6 MouseUp, so Click sees the new selection.
        If _clickPending IsNot Nothing Then
            Dim clique As EventArgs = _clickPending
            _clickPending = Nothing
            MyBase.OnClick(clique)
        End If
        VB6ControlSupport.RaiseMouse(Me, "MouseUp", e)
    End Sub

    Protected Overrides Sub OnDoubleClick(e As EventArgs)
        MyBase.OnDoubleClick(e)
        ' DblClick has no .NET counterpart to shadow and is raised by its name through
        ' VB6EventDispatcher.
        VB6EventDispatcher.Raise(Me, "DblClick")
    End Sub

    Protected Overrides Sub OnDragDrop(e As DragEventArgs)
        MyBase.OnDragDrop(e)
        VB6ControlSupport.RaiseDragDrop(Me, e)
    End Sub

    Protected Overrides Sub OnDragOver(e As DragEventArgs)
        MyBase.OnDragOver(e)
        VB6ControlSupport.RaiseDragOver(Me, e)
    End Sub

    ''' <summary>VB6 Drag: vbBeginDrag starts dragging the tree (as the Source of DragDrop).</summary>
    Public Sub Drag(Optional action As Integer = 1)
        VB6ControlSupport.Drag(Me, action)
    End Sub

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DragIcon As Image

#End Region

End Class

''' <summary>
''' The single argument is the node concerned; no .NET sender or event arguments are passed.
''' </summary>
Public Delegate Sub VB6NodeEventHandler(node As VB6Node)

''' <summary>VB6 Nodes of a TreeView: 1-based, by number or key; Add places a node relative to another.</summary>
<VB6Object("MSComctlLib.Nodes", DefaultMember:="Item")>
Public Class VB6Nodes
    Implements IEnumerable(Of VB6Node)

    Private ReadOnly _tree As VB6TreeView
    ''' <summary>
    ''' Every node created by Add, in add order rather than tree order. Numeric Item and
    ''' VB6Node.Index are 1-based positions in this list. Remove and Clear take nodes out of it.
    ''' </summary>
    Private ReadOnly _list As New List(Of VB6Node)()

    Friend Sub New(tree As VB6TreeView)
        _tree = tree
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return _list.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(indexOrKey As Object) As VB6Node
        Get
            If TypeOf indexOrKey Is String Then
                ' Keys match ordinally and ignore case, so "Root" finds a node added as "ROOT";
                ' Add's uniqueness check means at most one node can match.
                Dim found = _list.FirstOrDefault(Function(n) String.Equals(n.Key, CStr(indexOrKey), StringComparison.OrdinalIgnoreCase))
                If found Is Nothing Then Err.Raise(35601, , "Element not found")
                Return found
            End If
            ' A non-numeric, non-string argument makes CInt throw, and CInt rounds half to even,
            ' so 2.5 reads node 2; 0 or Count + 1 raises 35600.
            Dim i As Integer = CInt(indexOrKey)
            If i < 1 OrElse i > _list.Count Then Err.Raise(35600, , "Index out of bounds")
            Return _list(i - 1)
        End Get
    End Property

    Friend Function IndexOf(node As VB6Node) As Integer
        ' Gives 0 for a node that is not in the list, because IndexOf returns -1 for it.
        Return _list.IndexOf(node) + 1
    End Function

    ''' <summary>
    ''' VB6 Nodes.Add: without relative a root node (last); with it, as tvwChild (last child), tvwFirst/tvwLast
    ''' (first/last sibling), tvwNext/tvwPrevious (just after/before it).
    ''' </summary>
    Public Function Add(Optional relative As Object = Nothing, Optional relationship As Object = Nothing, Optional key As Object = Nothing, Optional text As Object = Nothing, Optional image As Object = Nothing, Optional selectedImage As Object = Nothing) As VB6Node
        ' Only non-empty keys are checked for uniqueness, so any number of nodes may have no key,
        ' while "A" followed by "a" raises 35602.
        Dim k As String = If(IsNothingOrMissing(key), "", CStr(key))
        If k.Length > 0 AndAlso _list.Any(Function(n) String.Equals(n.Key, k, StringComparison.OrdinalIgnoreCase)) Then Err.Raise(35602, , "Key is not unique in collection")
        Dim node As New VB6Node(Me) With {.Key = k, .Text = If(IsNothingOrMissing(text), "", CStr(text))}
        ' Image is set before SelectedImage because the Image setter copies itself into the
        ' selected image when none is set; an explicit selectedImage then overrides that copy.
        If Not IsNothingOrMissing(image) Then node.Image = image
        If Not IsNothingOrMissing(selectedImage) Then node.SelectedImage = selectedImage
        ' With no relationship given, the node goes last among the relative's siblings.
        Dim rel As TreeRelationshipConstants = If(IsNothingOrMissing(relationship), TreeRelationshipConstants.tvwLast, CType(CInt(relationship), TreeRelationshipConstants))
        If IsNothingOrMissing(relative) Then
            ' Without a relative the node always becomes the last root, whatever relationship was
            ' passed.
            _tree.Nodes_.Add(node)
        Else
            ' The relative may be a node, a 1-based number or a key; an unknown key or number
            ' raises the same errors as Item.
            Dim target As VB6Node = If(TypeOf relative Is VB6Node, CType(relative, VB6Node), Item(relative))
            ' A top-level relative has the tree's roots as its siblings.
            Dim siblings As TreeNodeCollection = If(target.Parent Is Nothing, _tree.Nodes_, target.Parent.Nodes)
            Select Case rel
                Case TreeRelationshipConstants.tvwChild : target.Nodes.Add(node)
                Case TreeRelationshipConstants.tvwFirst : siblings.Insert(0, node)
                ' With siblings A, B, C and B as the relative, tvwNext gives A, B, X, C and
                ' tvwPrevious gives A, X, B, C; Case Else covers tvwLast and every unlisted value.
                Case TreeRelationshipConstants.tvwNext : siblings.Insert(siblings.IndexOf(target) + 1, node)
                Case TreeRelationshipConstants.tvwPrevious : siblings.Insert(siblings.IndexOf(target), node)
                Case Else : siblings.Add(node)
            End Select
        End If
        ' Appended last whatever its place in the tree, so a child added after a root still has
        ' the higher Index.
        _list.Add(node)
        Return node
    End Function

    Private Shared Function IsNothingOrMissing(value As Object) As Boolean
        Return value Is Nothing OrElse VB6VariantMethods.IsMissing6(value)
    End Function

    ''' <summary>Removes a node and the nodes under it.</summary>
    Public Sub Remove(indexOrKey As Object)
        ' The node leaves the flat list together with its descendants, and the later nodes move
        ' down. For example, list A, B, C, D with C under B becomes A, D after removing B, and D's
        ' Index becomes 2.
        Dim node As VB6Node = If(TypeOf indexOrKey Is VB6Node, CType(indexOrKey, VB6Node), Item(indexOrKey))
        Forget(node)
        node.Remove()
    End Sub

    Private Sub Forget(node As VB6Node)
        ' Recurses once per level of the branch; children that are not VB6Node are skipped, and so
        ' are their own children.
        For Each child As TreeNode In node.Nodes
            Dim vb6 = TryCast(child, VB6Node)
            If vb6 IsNot Nothing Then Forget(vb6)
        Next
        _list.Remove(node)
    End Sub

    Public Sub Clear()
        ' Empties both the flat list and the tree, so indexes and keys start fresh.
        _list.Clear()
        _tree.Nodes_.Clear()
    End Sub

    Public Function GetEnumerator() As IEnumerator(Of VB6Node) Implements IEnumerable(Of VB6Node).GetEnumerator
        ' Enumerates a copy, so a For Each loop can call Remove or Add without breaking the
        ' enumerator.
        Return _list.ToList().GetEnumerator()
    End Function

    Private Function IEnumerable_GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return GetEnumerator()
    End Function

End Class

''' <summary>A node of a VB6 TreeView.</summary>
<VB6Object("MSComctlLib.Node", DefaultMember:="Text")>
Public Class VB6Node
    Inherits TreeNode

    Private ReadOnly _nodes As VB6Nodes
    ''' <summary>
    ''' The values are kept exactly as the caller gave them and returned unchanged; only strings and
    ''' numbers are turned into base image settings.
    ''' </summary>
    Private _image, _selectedImage, _expandedImage As Object

    Friend Sub New(nodes As VB6Nodes)
        MyBase.New()
        _nodes = nodes
    End Sub

    Public Property Key As String
        Get
            ' The key lives in TreeNode.Name.
            Return Name
        End Get
        Set(value As String)
            Name = value
        End Set
    End Property

    ''' <summary>The node's number in the tree's Nodes (1-based).</summary>
    Public Shadows ReadOnly Property Index As Integer
        Get
            ' The position in the tree's flat list, not among siblings, and 0 once the node has
            ' been removed.
            Return _nodes.IndexOf(Me)
        End Get
    End Property

    ''' <summary>The picture: a 1-based number or a key of the tree's ImageList.</summary>
    Public Property Image As Object
        Get
            Return _image
        End Get
        Set(value As Object)
            _image = value
            ' A string is tested first, so "3" is used as a key, not as a number. A number is
            ' 1-based, so 3 becomes ImageIndex 2. The selected image follows unless one was set;
            ' other values are only stored.
            If TypeOf value Is String Then
                ImageKey = CStr(value)
                If _selectedImage Is Nothing Then SelectedImageKey = CStr(value)
            ElseIf value IsNot Nothing AndAlso IsNumeric(value) Then
                ImageIndex = CInt(value) - 1
                If _selectedImage Is Nothing Then SelectedImageIndex = CInt(value) - 1
            End If
        End Set
    End Property

    Public Property SelectedImage As Object
        Get
            Return _selectedImage
        End Get
        Set(value As Object)
            _selectedImage = value
            If TypeOf value Is String Then
                SelectedImageKey = CStr(value)
            ElseIf value IsNot Nothing AndAlso IsNumeric(value) Then
                ' Same mapping as Image: a string is a key, and a number n becomes index n - 1.
                SelectedImageIndex = CInt(value) - 1
            End If
        End Set
    End Property

    ''' <summary>The picture while the node is expanded.</summary>
    Public Property ExpandedImage As Object
        Get
            Return _expandedImage
        End Get
        Set(value As Object)
            _expandedImage = value
        End Set
    End Property

    Public Shadows ReadOnly Property Parent As VB6Node
        Get
            Return TryCast(MyBase.Parent, VB6Node)
        End Get
    End Property

    ''' <summary>The first child, Nothing when there is none.</summary>
    Public ReadOnly Property Child As VB6Node
        Get
            ' Nothing when there are no children, or when the first child is not a VB6Node.
            Return If(Nodes.Count = 0, Nothing, TryCast(Nodes(0), VB6Node))
        End Get
    End Property

    ''' <summary>The number of children.</summary>
    Public ReadOnly Property Children As Integer
        Get
            Return Nodes.Count
        End Get
    End Property

    Public ReadOnly Property [Next] As VB6Node
        Get
            Return TryCast(NextNode, VB6Node)
        End Get
    End Property

    Public ReadOnly Property Previous As VB6Node
        Get
            Return TryCast(PrevNode, VB6Node)
        End Get
    End Property

    Public ReadOnly Property FirstSibling As VB6Node
        Get
            Dim n As TreeNode = Me
            ' Follows PrevNode within the same parent, so a node with no previous sibling returns
            ' itself.
            Do While n.PrevNode IsNot Nothing
                n = n.PrevNode
            Loop
            Return TryCast(n, VB6Node)
        End Get
    End Property

    Public ReadOnly Property LastSibling As VB6Node
        Get
            Dim n As TreeNode = Me
            Do While n.NextNode IsNot Nothing
                n = n.NextNode
            Loop
            Return TryCast(n, VB6Node)
        End Get
    End Property

    Public ReadOnly Property Root As VB6Node
        Get
            ' The top-level ancestor of this node, or the node itself when it is a root.
            Dim n As TreeNode = Me
            Do While n.Parent IsNot Nothing
                n = n.Parent
            Loop
            Return TryCast(n, VB6Node)
        End Get
    End Property

    Public Property Expanded As Boolean
        Get
            Return IsExpanded
        End Get
        Set(value As Boolean)
            If value Then Expand() Else Collapse()
        End Set
    End Property

    Public Property Selected As Boolean
        Get
            Return IsSelected
        End Get
        Set(value As Boolean)
            ' Setting False changes nothing, and so does setting True on a node that is not in a
            ' tree.
            If value AndAlso TreeView IsNot Nothing Then TreeView.SelectedNode = Me
        End Set
    End Property

    Public Property Bold As Boolean
        Get
            ' False whenever NodeFont is Nothing, even if the tree's own font is bold.
            Return NodeFont IsNot Nothing AndAlso NodeFont.Bold
        End Get
        Set(value As Boolean)
            Dim baseFont As Font = If(TreeView IsNot Nothing, TreeView.Font, Control.DefaultFont)
            ' The tree's font with only Bold or Regular as its style, so italic or underline of
            ' that font is dropped. For example, an italic 9-point tree font with Bold = True
            ' gives a bold 9-point font that is not italic.
            NodeFont = New Font(baseFont, If(value, FontStyle.Bold, FontStyle.Regular))
        End Set
    End Property

End Class
