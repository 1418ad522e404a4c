' Shows a VB6 image control through ISUImage, forwarding each ISUControl member to the base
' control, and appears in the toolbox with the PictureBox icon.
Imports System.Drawing
Imports System.ComponentModel
Imports System.ComponentModel.Design

Imports VBLibrary

<ToolboxBitmap(GetType(System.Windows.Forms.PictureBox))>
<ToolboxItem(True)>
Public Class SUImage
    Inherits VB6Image
    Implements ISUImage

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
            ' Me.Name is the inherited Name, not this private member, so there is no self-call.
            Return Me.Name
        End Get
        Set(value As String)
            Me.Name = value
        End Set
    End Property

    Private Property ISUControl_Tag As String Implements ISUControl.Tag
        Get
            ' CStr converts a non-string tag, so a number tag reads back as its digits.
            Return CStr(MyBase.Tag)
        End Get
        Set(value As String)
            MyBase.Tag = value
        End Set
    End Property

    Private Property ISUControl_Text As String Implements ISUControl.Text
        Get
            ' The PictureBox cast selects that class's Text even if an intermediate class shadows
            ' it.
            Return CType(Me, System.Windows.Forms.PictureBox).Text
        End Get
        Set(value As String)
            CType(Me, System.Windows.Forms.PictureBox).Text = value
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
