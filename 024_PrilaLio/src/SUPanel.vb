' Makes a plain Windows Forms Panel usable through ISUPanel; each ISUControl member forwards to
' the panel's own property.
Imports System.ComponentModel.Design
Imports System.Drawing.Drawing2D

Imports VBLibrary

Public Class SUPanel
    Inherits Panel
    Implements ISUPanel

    Private Property ISUControl_Enabled As Boolean Implements ISUControl.Enabled
        Get
            ' Me.Enabled is the inherited Panel member because this implementation has a
            ' different, private name, so there is no recursion.
            Return Me.Enabled
        End Get
        Set(value As Boolean)
            Me.Enabled = value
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
            ' CStr converts a non-string tag, so 6 reads as "6".
            Return CStr(Me.Tag)
        End Get
        Set(value As String)
            Me.Tag = value
        End Set
    End Property

    Private Property ISUControl_Text As String Implements ISUControl.Text
        Get
            ' Casting to Panel chooses Panel's Text member.
            Return CType(Me, Panel).Text
        End Get
        Set(value As String)
            CType(Me, Panel).Text = value
        End Set
    End Property

    Private Property ISUControl_Visible As Boolean Implements ISUControl.Visible
        Get
            Return Me.Visible
        End Get
        Set(value As Boolean)
            Me.Visible = value
        End Set
    End Property

End Class
