' Exposes a VB6PictureBox to code that holds it as ISUPictureBox, or as ISUControl, which
' ISUPictureBox must inherit because only ISUPictureBox is listed in Implements. Each interface
' member is a private explicit implementation that reads or writes the matching base member, so
' the class's own public members stay as the base defines them. ImageName is the only member with
' storage of its own, and it is kept apart from Picture.
Imports System.Drawing
Imports System.ComponentModel
Imports System.ComponentModel.Design

Imports VBLibrary

''' <summary>
''' Picture box on VB6PictureBox, which is both a UserControl and a ContainerControl.
''' SetAccessibleName prefixes its children with its name, and RealActiveControl looks inside it for
''' focus.
''' </summary>
<ToolboxBitmap(GetType(System.Windows.Forms.PictureBox))>
<ToolboxItem(True)>
Public Class SUPictureBox
    Inherits VB6PictureBox
    Implements ISUPictureBox

    ''' <summary>
    ''' Private, so Enabled set through the interface is the same base Enabled that designer and
    ''' form code see; there is no separate copy to keep in step.
    ''' </summary>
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
            ' CStr converts whatever the base holds, so a Tag of 5 set through the control reads
            ' back here as "5"; the setter stores a String.
            Return CStr(MyBase.Tag)
        End Get
        Set(value As String)
            MyBase.Tag = value
        End Set
    End Property

    ''' <summary>
    ''' Text is the UserControl Text.
    ''' </summary>
    Private Property ISUControl_Text As String Implements ISUControl.Text
        Get
            ' The cast binds Text to its UserControl declaration rather than to any Text that
            ' VB6PictureBox shadows.
            Return CType(Me, System.Windows.Forms.UserControl).Text
        End Get
        Set(value As String)
            CType(Me, System.Windows.Forms.UserControl).Text = value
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

#Region "Métodos e Propriedades Duplicados"

    ''' <summary>
    ''' Auto-implemented: it stores the name only and does not load or change Picture.
    ''' </summary>
    Private Property ISUPictureBox_ImageName As String Implements ISUPictureBox.ImageName

    Private Property ISUPictureBox_Picture As Image Implements ISUPictureBox.Picture
        Get
            Return MyBase.Picture
        End Get
        Set(value As Image)
            MyBase.Picture = value
        End Set
    End Property

    Private Property ISUPictureBox_Left As Single Implements ISUPictureBox.Left
        Get
            Return MyBase.Left
        End Get
        Set(value As Single)
            MyBase.Left = value
        End Set
    End Property

    Private Property ISUPictureBox_Top As Single Implements ISUPictureBox.Top
        Get
            Return MyBase.Top
        End Get
        Set(value As Single)
            MyBase.Top = value
        End Set
    End Property

    Private Property ISUPictureBox_Width As Single Implements ISUPictureBox.Width
        Get
            Return MyBase.Width
        End Get
        Set(value As Single)
            MyBase.Width = value
        End Set
    End Property

    ''' <summary>
    ''' Omitted Top, Width and Height arrive as Nothing and go to the base Move unchanged, so the
    ''' base decides how a missing value is treated; Left is always passed.
    ''' </summary>
    Private Sub ISUPictureBox_Move(Left As Single, Optional Top As Object = Nothing, Optional Width As Object = Nothing, Optional Height As Object = Nothing) Implements ISUPictureBox.Move
        MyBase.Move(Left, Top, Width, Height)
    End Sub

#End Region

End Class
