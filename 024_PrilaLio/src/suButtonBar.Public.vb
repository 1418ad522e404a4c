' Defines one pop-up menu entry of the button bar as a plain data holder for caption, checked,
' enabled, tag and visible state.
Imports System.ComponentModel.Design
Imports System.ComponentModel.Design.Serialization
Imports System.Drawing.Design
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Windows.Forms.Design
Imports System.Windows.Forms.Layout
Imports System.Windows.Forms.VisualStyles

Imports VBLibrary

<VB6Object("suButtonBar.PopUpItem")> _
Public Class SUButtonBarPopUpItem

    ''' <summary>
    ''' Caption and Tag start as empty strings rather than Nothing.
    ''' </summary>
    Private _Caption As String = ""
    Private _Checked As Boolean
    ''' <summary>
    ''' New items start enabled and visible but unchecked.
    ''' </summary>
    Private _Enabled As Boolean = True
    Private _Tag As String = ""
    Private _Visible As Boolean = True
    ''' <summary>
    ''' Each setter stores the value as given, with no checks and no change notification; Caption
    ''' and Tag accept Nothing.
    ''' </summary>
    Public Property Caption() As String
        Get
            Return _Caption
        End Get
        Set(ByVal value As String)
            _Caption = value
        End Set
    End Property
    Public Property Checked() As Boolean
        Get
            Return _Checked
        End Get
        Set(ByVal value As Boolean)
            _Checked = value
        End Set
    End Property
    Public Property Enabled() As Boolean
        Get
            Return _Enabled
        End Get
        Set(ByVal value As Boolean)
            _Enabled = value
        End Set
    End Property
    Public Property Tag() As String
        Get
            Return _Tag
        End Get
        Set(ByVal value As String)
            _Tag = value
        End Set
    End Property
    Public Property Visible() As Boolean
        Get
            Return _Visible
        End Get
        Set(ByVal value As Boolean)
            _Visible = value
        End Set
    End Property
End Class
