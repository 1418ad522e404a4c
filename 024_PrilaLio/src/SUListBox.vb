' Exposes a VB6-style list box through ISUListBox. Every member, from the ISUControl basics to the
' list operations, forwards to the base member with the same name and arguments, so indexes,
' counts and item data live only in VB6ListBox. The control appears in the toolbox with the
' ListBox icon.
Imports System.Drawing
Imports System.ComponentModel
Imports System.ComponentModel.Design

Imports VBLibrary

<ToolboxBitmap(GetType(System.Windows.Forms.ListBox))>
<ToolboxItem(True)>
Public Class SUListBox
    Inherits VB6ListBox
    Implements ISUListBox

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
            ' CStr converts non-string tags, so 12 reads back as "12".
            Return CStr(MyBase.Tag)
        End Get
        Set(value As String)
            MyBase.Tag = value
        End Set
    End Property

    Private Property ISUControl_Text As String Implements ISUControl.Text
        Get
            ' Using a ListBox reference selects ListBox's Text even if a class below it shadows
            ' Text.
            Return CType(Me, System.Windows.Forms.ListBox).Text
        End Get
        Set(value As String)
            CType(Me, System.Windows.Forms.ListBox).Text = value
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

    Private Property ISUListBox_ListIndex As Integer Implements ISUListBox.ListIndex
        Get
            ' Passes the selection index straight through; this wrapper adds no range check of its
            ' own.
            Return MyBase.ListIndex
        End Get
        Set(value As Integer)
            MyBase.ListIndex = value
        End Set
    End Property

    Private Property ISUListBox_List(index As Integer) As String Implements ISUListBox.List
        Get
            Return MyBase.List(index)
        End Get
        Set(value As String)
            MyBase.List(index) = value
        End Set
    End Property

    Private ReadOnly Property ISUListBox_ListCount As Integer Implements ISUListBox.ListCount
        Get
            Return MyBase.ListCount
        End Get
    End Property

    Private ReadOnly Property ISUListBox_NewIndex As Integer Implements ISUListBox.NewIndex
        Get
            Return MyBase.NewIndex
        End Get
    End Property

    ''' <summary>
    ''' Indexed like List, so one call reads or sets the selection flag of one row.
    ''' </summary>
    Private Property ISUListBox_Selected(index As Integer) As Boolean Implements ISUListBox.Selected
        Get
            Return MyBase.Selected(index)
        End Get
        Set(value As Boolean)
            MyBase.Selected(index) = value
        End Set
    End Property

    ''' <summary>
    ''' The -1 default is forwarded as it is, so a caller who omits index and one who passes -1 get
    ''' identical base behavior.
    ''' </summary>
    Private Sub ISUListBox_AddItem(item As String, Optional index As Integer = -1) Implements ISUListBox.AddItem
        MyBase.AddItem(item, index)
    End Sub

    Private Sub ISUListBox_Clear() Implements ISUListBox.Clear
        MyBase.Clear()
    End Sub

    ''' <summary>
    ''' Removal goes through the same base object that ListCount reads from.
    ''' </summary>
    Private Sub ISUListBox_RemoveItem(index As Integer) Implements ISUListBox.RemoveItem
        MyBase.RemoveItem(index)
    End Sub

    Private Property ISUListBox_ItemData(index As Integer) As Integer Implements ISUListBox.ItemData
        Get
            ' Reads and writes one Integer per row, addressed by the same index as List.
            Return MyBase.ItemData(index)
        End Get
        Set(value As Integer)
            MyBase.ItemData(index) = value
        End Set
    End Property

End Class
