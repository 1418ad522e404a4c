' A toolbox combo box built on VB6ComboBox that exposes list editing, selection, per-entry data,
' enabled state and text through ISUComboBox and ISUControl. Each interface member is implemented
' privately and forwards to the same-named base member, so the base holds all list state. Locked6
' is the only public addition.
Imports System.ComponentModel
Imports VBLibrary

<ToolboxBitmap(GetType(ComboBox)), ToolboxItem(True)>
Public Class SUComboBox
    Inherits VB6ComboBox
    Implements ISUComboBox

    ''' <summary>
    ''' The default index of -1 is passed on unchanged, so the base decides where an item with no
    ''' index goes.
    ''' </summary>
    Private Sub ISUComboBox_AddItem(item As String, Optional index As Integer = -1) Implements ISUComboBox.AddItem
        MyBase.AddItem(item, index)
    End Sub

    Private Sub ISUComboBox_Clear() Implements ISUComboBox.Clear
        MyBase.Clear()
    End Sub

    ''' <summary>
    ''' This property is named Item but implements ItemData. The index picks the list entry whose
    ''' integer data is read or written.
    ''' </summary>
    Private Property ISUComboBox_Item(index As Integer) As Integer Implements ISUComboBox.ItemData
        Get
            Return MyBase.ItemData(index)
        End Get
        Set(value As Integer)
            MyBase.ItemData(index) = value
        End Set
    End Property

    ''' <summary>
    ''' The index selects an entry's display text, read from or written to the base List.
    ''' </summary>
    Private Property ISUComboBox_List(index As Integer) As String Implements ISUComboBox.List
        Get
            Return MyBase.List(index)
        End Get
        Set(value As String)
            MyBase.List(index) = value
        End Set
    End Property

    ''' <summary>
    ''' ListIndex is the selected entry's position, read and set through the base.
    ''' </summary>
    Private Property ISUComboBox_ListIndex() As Integer Implements ISUComboBox.ListIndex
        Get
            Return MyBase.ListIndex
        End Get
        Set(value As Integer)
            MyBase.ListIndex = value
        End Set
    End Property

    Private Sub ISUComboBox_RemoveItem(index As Integer) Implements ISUComboBox.RemoveItem
        MyBase.RemoveItem(index)
    End Sub


    Private Property ISUControl_Enabled As Boolean Implements ISUControl.Enabled
        Get
            Return MyBase.Enabled
        End Get
        Set(value As Boolean)
            MyBase.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' The VB6 Locked under the name that the designer files set, as on BravoVex.
    ''' </summary>
    <DefaultValue(False)>
    Public Property Locked6 As Boolean
        Get
            ' Reads and writes the base Locked directly, so Locked and Locked6 never disagree.
            ' DefaultValue(False) keeps the designer from writing the property out unless it is
            ' True.
            Return MyBase.Locked
        End Get
        Set(value As Boolean)
            MyBase.Locked = value
        End Set
    End Property

    Private Property ISUControl_Name As String Implements ISUControl.Name
        Get
            Return Name
        End Get
        Set(value As String)
            Name = value
        End Set
    End Property

    Private Property ISUControl_Tag As String Implements ISUControl.Tag
        Get
            Return CStr(MyBase.Tag)
        End Get
        Set(value As String)
            MyBase.Tag = value
        End Set
    End Property

    Private Property ISUControl_Text As String Implements ISUControl.Text
        Get
            Return MyBase.Text
        End Get
        Set(value As String)
            MyBase.Text = value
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
    ''' NewIndex is read-only here because it only reports the base value.
    ''' </summary>
    Private ReadOnly Property ISUComboBox_NewIndex() As Integer Implements ISUComboBox.NewIndex
        Get
            Return MyBase.NewIndex
        End Get
    End Property

    ''' <summary>
    ''' ListCount is read-only and comes from the base list.
    ''' </summary>
    Private ReadOnly Property ISUComboBox_ListCount() As Integer Implements ISUComboBox.ListCount
        Get
            Return MyBase.ListCount
        End Get
    End Property

End Class
