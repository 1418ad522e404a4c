' Exposes a VB6-style list view through ISUListView, forwarding the ISUControl members and handing
' out the base ListItems as a plain Object.
Imports System.Drawing
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports VBLibrary

<ToolboxBitmap(GetType(System.Windows.Forms.ListView))>
<ToolboxItem(True)>
Public Class SUListView
    Inherits VB6ListView
    Implements ISUListView

#Region "Métodos e Propriedades Duplicados"


    Private ReadOnly Property ISUListView_ListItems As Object Implements ISUListView.ListItems
        Get
            ' Returned untyped, so interface callers must cast ListItems themselves.
            Return MyBase.ListItems
        End Get
    End Property

#End Region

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
            ' Name is read and written through a VB6ControlWrapper reference, so that type's Name
            ' member is the one used.
            Return CType(Me, VB6ControlWrapper).Name
        End Get
        Set(value As String)
            CType(Me, VB6ControlWrapper).Name = value
        End Set
    End Property

    Private Property ISUControl_Tag As String Implements ISUControl.Tag
        Get
            ' CStr converts non-string tags, so 4 reads as "4".
            Return CStr(MyBase.Tag)
        End Get
        Set(value As String)
            MyBase.Tag = value
        End Set
    End Property

    Private Property ISUControl_Text As String Implements ISUControl.Text
        Get
            ' Text goes through a plain Control reference, selecting Control's Text over any
            ' shadowing member below it.
            Return CType(Me, System.Windows.Forms.Control).Text
        End Get
        Set(value As String)
            CType(Me, System.Windows.Forms.Control).Text = value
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

End Class
