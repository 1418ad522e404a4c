' Presents a VB6 label through ISULabel: the ISUControl members plus Caption, Top and Height each
' forward to the same-named base member, so interface callers and the label share one state.
Imports System.Drawing
Imports System.ComponentModel
Imports System.ComponentModel.Design

Imports VBLibrary

<ToolboxBitmap(GetType(System.Windows.Forms.Label))>
<ToolboxItem(True)>
Public Class SULabel
    Inherits VB6Label
    Implements ISULabel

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
            ' A non-string tag is converted by CStr, so 3 reads as "3"; an object CStr cannot
            ' convert throws InvalidCastException.
            Return CStr(MyBase.Tag)
        End Get
        Set(value As String)
            MyBase.Tag = value
        End Set
    End Property

    Private Property ISUControl_Text As String Implements ISUControl.Text
        Get
            ' Reads Text through a Label reference, choosing Label's member over any Shadows
            ' version further down.
            Return CType(Me, System.Windows.Forms.Label).Text
        End Get
        Set(value As String)
            CType(Me, System.Windows.Forms.Label).Text = value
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

    Private Property ISULabel_Caption As String Implements ISULabel.Caption
        Get
            ' Caption and Text are forwarded separately, each to its own base member.
            Return MyBase.Caption
        End Get
        Set(value As String)
            MyBase.Caption = value
        End Set
    End Property

    Private Property ISULabel_Top As Single Implements ISULabel.Top
        Get
            ' Top and Height are Single values passed through with no unit conversion at this
            ' layer.
            Return MyBase.Top
        End Get
        Set(value As Single)
            MyBase.Top = value
        End Set
    End Property

    Private Property ISULabel_Height As Single Implements ISULabel.Height
        Get
            Return MyBase.Height
        End Get
        Set(value As Single)
            MyBase.Height = value
        End Set
    End Property

End Class
