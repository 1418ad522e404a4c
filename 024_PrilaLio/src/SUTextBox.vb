' Exposes a VB6 text box through ISUTextBox, forwarding the ISUControl members and ReadOnly to the
' base, with the TextBox icon in the toolbox.
Imports System.Drawing
Imports System.ComponentModel
Imports System.ComponentModel.Design

Imports VBLibrary


<ToolboxBitmap(GetType(System.Windows.Forms.TextBox))>
<ToolboxItem(True)>
Public Class SUTextBox
    Inherits VB6TextBox
    Implements ISUTextBox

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
            ' CStr converts a non-string tag, so 5 reads as "5".
            Return CStr(MyBase.Tag)
        End Get
        Set(value As String)
            MyBase.Tag = value
        End Set
    End Property

    Private Property ISUControl_Text As String Implements ISUControl.Text
        Get
            ' Me.Text resolves to the inherited Text, not this private member, so the accessors do
            ' not call themselves.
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

    Private Property ISUTextBox_ReadOnly As Boolean Implements ISUTextBox.ReadOnly
        Get
            ' ReadOnly is forwarded unchanged, so the interface and the base work on one flag.
            Return MyBase.ReadOnly
        End Get
        Set(value As Boolean)
            MyBase.ReadOnly = value
        End Set
    End Property

End Class
