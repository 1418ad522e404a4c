' Wraps a VB6 menu item behind ISUMenu, forwarding the ISUControl members plus Caption and
' HelpContextID to the base. An implicit conversion lets a ToolStripSeparator be used wherever an
' SUMenu is expected.
Imports System.Windows.Forms

Imports VBLibrary

Public Class SUMenu
    Inherits VB6Menu
    Implements ISUMenu

#Region "Métodos e Propriedades Duplicados"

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
            ' CStr converts non-string tags, so 2 reads as "2".
            Return CStr(MyBase.Tag)
        End Get
        Set(value As String)
            MyBase.Tag = value
        End Set
    End Property

    Private Property ISUControl_Text As String Implements ISUControl.Text
        Get
            ' Me.Text is the inherited member, not this private one, so no recursion occurs.
            Return Me.Text
        End Get
        Set(value As String)
            Me.Text = value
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

    Private Property ISUMenu_Caption As String Implements ISUMenu.Caption
        Get
            Return MyBase.Caption
        End Get
        Set(value As String)
            MyBase.Caption = value
        End Set
    End Property

    Private Property ISUMenu_HelpContextID As Integer Implements ISUMenu.HelpContextID
        Get
            Return MyBase.HelpContextID
        End Get
        Set(value As Integer)
            MyBase.HelpContextID = value
        End Set
    End Property

#End Region
#Region "Operators"

    ''' <summary>
    ''' Widening makes the conversion implicit: it builds a new SUMenu that holds the separator in
    ''' Separator and copies its Name. Each conversion creates a new SUMenu, and a Nothing argument
    ''' throws NullReferenceException when Name is read.
    ''' </summary>
    Public Shared Widening Operator CType(obj As ToolStripSeparator) As SUMenu

        Dim result As New SUMenu With {
            .Separator = obj,
            .Name = obj.Name
        }

        Return result
    End Operator
#End Region

End Class
