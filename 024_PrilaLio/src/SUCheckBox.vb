' A toolbox checkbox built on VB6CheckBox that exposes its state and click event through
' ISUCheckBox and ISUControl, for callers that hold only the interface. Each interface member is
' implemented privately and passes straight to the matching base member, so the class keeps no
' state of its own.
Imports System.ComponentModel
Imports VBLibrary
Imports VBLibrary.VBRUN

<ToolboxBitmap(GetType(CheckBox)), ToolboxItem(True)>
Public Class SUCheckBox
    Inherits VB6CheckBox
    Implements ISUCheckBox

    ''' <summary>
    ''' Handlers added through the interface go onto the base Click, so subscribers through the
    ''' interface and through the class hear the same clicks.
    ''' </summary>
    Private Custom Event ISUCheckBox_Click As Events.VB6EventHandler Implements ISUCheckBox.Click
        AddHandler(value As Events.VB6EventHandler)
            AddHandler MyBase.Click, value
        End AddHandler
        RemoveHandler(value As Events.VB6EventHandler)
            RemoveHandler MyBase.Click, value
        End RemoveHandler
        RaiseEvent()
            ' Raising through the interface goes through OnClickEvent rather than calling the
            ' handler list here.
            OnClickEvent()
        End RaiseEvent
    End Event

    Private Property ISUCheckBox_Checked As Boolean Implements ISUCheckBox.Checked
        Get
            Return MyBase.Checked
        End Get
        Set(value As Boolean)
            MyBase.Checked = value
        End Set
    End Property

    Private Property ISUCheckBox_Value As Integer Implements ISUCheckBox.Value
        Get
            ' The base Value is a CheckBoxConstants enum, exchanged with callers as its Integer
            ' value. CType to an enum does not check the range, so any integer passes through to
            ' the base setter.
            Return CInt(MyBase.Value)
        End Get
        Set(value As Integer)
            MyBase.Value = CType(value, CheckBoxConstants)
        End Set
    End Property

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
            Return Name
        End Get
        Set(value As String)
            Name = value
        End Set
    End Property

    Private Property ISUControl_Tag As String Implements ISUControl.Tag
        Get
            ' Tag holds an Object, so CStr turns a non-string tag into its string form.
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
End Class
