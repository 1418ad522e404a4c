' Exposes a VB6 option button through ISUOptionButton, forwarding the ISUControl members plus
' Value and Checked to the base, and declares the interface's Click event privately. It shows the
' RadioButton icon in the toolbox.
Imports System.Drawing.Design
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports VBLibrary

<ToolboxItem(True)>
<ToolboxBitmap(GetType(RadioButton))>
Public Class SUOptionButton
    Inherits VB6OptionButton
    Implements ISUOptionButton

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
            ' CStr converts non-string tags, so 1 reads as "1".
            Return CStr(MyBase.Tag)
        End Get
        Set(value As String)
            MyBase.Tag = value
        End Set
    End Property

    Private Property ISUControl_Text As String Implements ISUControl.Text
        Get
            ' The ButtonBase cast selects ButtonBase's Text over any member of the same name
            ' hidden further down.
            Return CType(Me, ButtonBase).Text
        End Get
        Set(value As String)
            CType(Me, ButtonBase).Text = value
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
    ''' Value and Checked are forwarded separately, each to its own base member.
    ''' </summary>
    Private Property ISUOptionButton_Value As Boolean Implements ISUOptionButton.Value
        Get
            Return MyBase.Value
        End Get
        Set(value As Boolean)
            MyBase.Value = value
        End Set
    End Property
    Private Property ISUOptionButton_Checked As Boolean Implements ISUOptionButton.Checked
        Get
            Return MyBase.Checked
        End Get
        Set(value As Boolean)
            MyBase.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Handlers added through the interface attach to this private event, not to any Click event
    ''' declared on the base class.
    ''' </summary>
    Private Event ISUOptionButton_Click As VBLibrary.Events.VB6EventHandler Implements ISUOptionButton.Click

#End Region

End Class
