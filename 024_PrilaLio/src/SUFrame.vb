' Two frame controls, one bordered and one borderless, each expose their VB6 base through ISUFrame
' by forwarding the ISUControl members. The bordered frame carries a COM ProgID and a GroupBox
' toolbox icon, and the borderless one a Panel icon. Text is read and written through a GroupBox
' or Panel reference rather than through the derived type.
Imports System.Drawing
Imports System.ComponentModel
Imports System.ComponentModel.Design

Imports VBLibrary

''' <summary>
''' Gives the class this ProgID when it is exposed to COM.
''' </summary>
<System.Runtime.InteropServices.ProgIdAttribute("suComCtl.ocxFrame")>
<ToolboxBitmap(GetType(System.Windows.Forms.GroupBox))>
<ToolboxItem(True)>
Public Class SUFrame
    Inherits VB6Frame
    Implements ISUFrame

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
            ' CStr turns a non-string tag into text, so 7 reads as "7".
            Return CStr(MyBase.Tag)
        End Get
        Set(value As String)
            MyBase.Tag = value
        End Set
    End Property

    Private Property ISUControl_Text As String Implements ISUControl.Text
        Get
            ' Going through a GroupBox reference picks the GroupBox Text even if a class in
            ' between hides Text with Shadows.
            Return CType(Me, System.Windows.Forms.GroupBox).Text
        End Get
        Set(value As String)
            CType(Me, System.Windows.Forms.GroupBox).Text = value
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

''' <summary>
''' Same forwarding as SUFrame, here over VB6FrameNoBorder and with a Panel toolbox icon.
''' </summary>
<ToolboxBitmap(GetType(System.Windows.Forms.Panel))>
<ToolboxItem(True)>
Public Class SUFrameNoBorder
    Inherits VB6FrameNoBorder
    Implements ISUFrame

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
            Return CStr(MyBase.Tag)
        End Get
        Set(value As String)
            MyBase.Tag = value
        End Set
    End Property

    Private Property ISUControl_Text As String Implements ISUControl.Text
        Get
            ' Uses the Panel Text for the same reason the bordered frame casts to GroupBox.
            Return CType(Me, System.Windows.Forms.Panel).Text
        End Get
        Set(value As String)
            CType(Me, System.Windows.Forms.Panel).Text = value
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
