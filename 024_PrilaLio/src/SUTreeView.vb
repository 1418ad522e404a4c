' Presents a VB6TreeView through ISUTreeView and ISUControl by private explicit implementations
' that each call the matching base member. Nodes and SelectedItem are passed out as Object.
' DropHighlight, HitTest and the drag members keep their base types, so drag-and-drop code can
' hit-test a point and mark the node under it without casting.
Imports System.Drawing
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms

Imports VBLibrary

''' <summary>
''' Tree view on VB6TreeView. ISUTreeView adds CheckBoxes, Nodes and SelectedItem.
''' </summary>
<ToolboxBitmap(GetType(TreeView))>
<ToolboxItem(True)>
Public Class SUTreeView
    Inherits VB6TreeView
    Implements ISUTreeView

    Private Property ISUControl_Enabled As Boolean Implements ISUControl.Enabled
        Get
            Return MyBase.Enabled
        End Get
        Set(value As Boolean)
            MyBase.Enabled = value
        End Set
    End Property

    Private Property ISUControl_Name As String Implements ISUControl.Name
        Get
            Return Me.Name
        End Get
        Set(value As String)
            Me.Name = value
        End Set
    End Property

    Private Property ISUControl_Tag As String Implements ISUControl.Tag
        Get
            ' CStr turns a non-string Tag into text when read; writes through the interface store
            ' a String.
            Return CStr(MyBase.Tag)
        End Get
        Set(value As String)
            MyBase.Tag = value
        End Set
    End Property

    ''' <summary>
    ''' Text goes through the TreeView Text.
    ''' </summary>
    Private Property ISUControl_Text As String Implements ISUControl.Text
        Get
            ' The cast binds Text to its TreeView declaration, not to any Text that the
            ' VB6TreeView layer shadows.
            Return CType(Me, TreeView).Text
        End Get
        Set(value As String)
            CType(Me, TreeView).Text = value
        End Set
    End Property

    Private Property ISUTreeView_CheckBoxes As Boolean Implements ISUTreeView.CheckBoxes
        Get
            Return MyBase.CheckBoxes
        End Get
        Set(value As Boolean)
            MyBase.CheckBoxes = value
        End Set
    End Property

    Private Property ISUControl_Visible As Boolean Implements ISUControl.Visible
        Get
            Return MyBase.Visible
        End Get
        Set(value As Boolean)
            MyBase.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' Typed as Object, so callers must cast or use late binding to reach the nodes.
    ''' </summary>
    Private ReadOnly Property ISUTreeView_Nodes As Object Implements ISUTreeView.Nodes
        Get
            Return MyBase.Nodes
        End Get
    End Property

    ''' <summary>
    ''' Read as Object. A value set here must be a VB6Node or Nothing; anything else throws
    ''' InvalidCastException.
    ''' </summary>
    Private Property ISUTreeView_SelectedItem As Object Implements ISUTreeView.SelectedItem
        Get
            Return MyBase.SelectedItem
        End Get
        Set(value As Object)
            ' Nothing casts to Nothing, so clearing the selection through the interface passes
            ' Nothing to the base.
            MyBase.SelectedItem = CType(value, VB6Node)
        End Set
    End Property

    Private Property ISUTreeView_DragIcon As Image Implements ISUTreeView.DragIcon
        Get
            Return MyBase.DragIcon
        End Get
        Set(value As Image)
            MyBase.DragIcon = value
        End Set
    End Property

    ''' <summary>
    ''' Typed as VB6Node, unlike SelectedItem, so a node returned by HitTest can be assigned here
    ''' directly.
    ''' </summary>
    Private Property ISUTreeView_DropHighlight As VB6Node Implements ISUTreeView.DropHighlight
        Get
            Return MyBase.DropHighlight
        End Get
        Set(value As VB6Node)
            MyBase.DropHighlight = value
        End Set
    End Property

    Private ReadOnly Property ISUTreeView_hWnd As Integer Implements ISUTreeView.hWnd
        Get
            Return MyBase.hWnd
        End Get
    End Property

    ''' <summary>
    ''' When the caller omits action, 1 is passed to the base Drag.
    ''' </summary>
    Private Sub ISUTreeView_Drag(Optional action As Integer = 1) Implements ISUTreeView.Drag
        MyBase.Drag(action)
    End Sub

    ''' <summary>
    ''' x and y go to the base unchanged, with no unit conversion here, and whatever node or Nothing
    ''' the base returns is handed back as is.
    ''' </summary>
    Private Function ISUTreeView_HitTest(x As Single, y As Single) As VB6Node Implements ISUTreeView.HitTest
        Return MyBase.HitTest(x, y)
    End Function

End Class
