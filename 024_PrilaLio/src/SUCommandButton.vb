' Wraps the VB6 command button so code holding an ISUCommandButton or ISUControl reference reads
' and writes the control's enabled state, name, tag, text, visibility and top position on the base
' control.
Imports System.ComponentModel
Imports VBLibrary

''' <summary>
''' Exposes the VB6 command button through ISUCommandButton. Each interface member forwards to
''' the base control.
''' </summary>
<ToolboxBitmap(GetType(Button)), ToolboxItem(True)>
Public Class SUCommandButton
    Inherits VB6CommandButton
    Implements ISUCommandButton

    ''' <summary>
    ''' These implementations are Private, so they are reachable only through an interface
    ''' reference; callers using the class type directly get the base members.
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
            Return Name
        End Get
        Set(value As String)
            Name = value
        End Set
    End Property

    Private Property ISUControl_Tag As String Implements ISUControl.Tag
        Get
            ' The value goes through CStr so the interface returns a String even if the base
            ' stores the tag as another type.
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
    ''' Top is read-only through the interface, so moving the button needs the concrete control.
    ''' </summary>
    Private ReadOnly Property ISUCommandButton_Top As Single Implements ISUCommandButton.Top
        Get
            Return MyBase.Top
        End Get
    End Property
End Class
