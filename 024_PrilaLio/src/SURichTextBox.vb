' Lets code that holds the control as ISURichTextBox or ISUControl reach the VB6RichTextBox
' members through private explicit implementations. Most members pass straight to the base. Html
' keeps its own value, and SelBold and SelUnderline route through the zzzSelStyle helper, which
' tests or rebuilds the selection's font one style flag at a time. No other state lives in the
' class.
Imports System.Drawing
Imports System.ComponentModel
Imports System.ComponentModel.Design

Imports VBLibrary

''' <summary>
''' Rich text box on VB6RichTextBox. ISURichTextBox adds Rtf and Html.
''' </summary>
<ToolboxBitmap(GetType(System.Windows.Forms.RichTextBox))>
<ToolboxItem(True)>
Public Class SURichTextBox
    Inherits VB6RichTextBox
    Implements ISURichTextBox

#Region "Métodos e Propriedades Duplicados"


    ''' <summary>
    ''' Auto-implemented: it stores whatever is assigned. It is neither derived from nor written to
    ''' Rtf or Text here.
    ''' </summary>
    Public Property Html As String Implements ISURichTextBox.Html

#End Region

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
            ' CStr converts a non-string Tag on read, and the setter always stores a String, so
            ' values written through the interface read back unchanged.
            Return CStr(MyBase.Tag)
        End Get
        Set(value As String)
            MyBase.Tag = value
        End Set
    End Property

    ''' <summary>
    ''' Me.Text resolves to the control Text, not to this private member, so there is no recursion.
    ''' </summary>
    Private Property ISUControl_Text As String Implements ISUControl.Text
        Get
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

    ''' <summary>
    ''' Rtf passes straight to the base with no check here.
    ''' </summary>
    Private Property ISURichTextBox_Rtf As String Implements ISURichTextBox.Rtf
        Get
            Return MyBase.Rtf
        End Get
        Set(value As String)
            MyBase.Rtf = value
        End Set
    End Property

    Private Sub ISURichTextBox_AppendText(text As String) Implements ISURichTextBox.AppendText
        MyBase.AppendText(text)
    End Sub

    ''' <summary>
    ''' SelStart and SelLength are forwarded independently, with no clamping or ordering here;
    ''' SelText is forwarded the same way, so any range checks are left to the base.
    ''' </summary>
    Private Property ISURichTextBox_SelLength As Integer Implements ISURichTextBox.SelLength
        Get
            Return MyBase.SelLength
        End Get
        Set(value As Integer)
            MyBase.SelLength = value
        End Set
    End Property

    Private Property ISURichTextBox_SelStart As Integer Implements ISURichTextBox.SelStart
        Get
            Return MyBase.SelStart
        End Get
        Set(value As Integer)
            MyBase.SelStart = value
        End Set
    End Property

    Private Property ISURichTextBox_SelText As String Implements ISURichTextBox.SelText
        Get
            Return MyBase.SelText
        End Get
        Set(value As String)
            MyBase.SelText = value
        End Set
    End Property

    ''' <summary>
    ''' SelBold and SelUnderline read and set that style of the selection's font (the control's font
    ''' where the selection has none), as the VB6 RichTextBox does.
    ''' </summary>
    Private Property ISURichTextBox_SelBold As Boolean Implements ISURichTextBox.SelBold
        Get
            ' Passes the Bold flag as the index of zzzSelStyle, so reading and writing share one
            ' path with SelUnderline.
            Return zzzSelStyle(FontStyle.Bold)
        End Get
        Set(value As Boolean)
            zzzSelStyle(FontStyle.Bold) = value
        End Set
    End Property

    Private Property ISURichTextBox_SelUnderline As Boolean Implements ISURichTextBox.SelUnderline
        Get
            Return zzzSelStyle(FontStyle.Underline)
        End Get
        Set(value As Boolean)
            zzzSelStyle(FontStyle.Underline) = value
        End Set
    End Property

    Private Property ISURichTextBox_Top As Single Implements ISURichTextBox.Top
        Get
            Return MyBase.Top
        End Get
        Set(value As Single)
            MyBase.Top = value
        End Set
    End Property

    Private Property ISURichTextBox_Height As Single Implements ISURichTextBox.Height
        Get
            Return MyBase.Height
        End Get
        Set(value As Single)
            MyBase.Height = value
        End Set
    End Property

    Private Property ISURichTextBox_BorderStyle As RichTextLib.BorderStyleConstants Implements ISURichTextBox.BorderStyle
        Get
            Return MyBase.BorderStyle
        End Get
        Set(value As RichTextLib.BorderStyleConstants)
            MyBase.BorderStyle = value
        End Set
    End Property

    ''' <summary>
    ''' Read-only through the interface; a caller who wants a new font for the whole control must
    ''' set it on the control itself.
    ''' </summary>
    Private ReadOnly Property ISURichTextBox_Font As Font Implements ISURichTextBox.Font
        Get
            Return MyBase.Font
        End Get
    End Property

    ''' <summary>
    ''' Indexed by a single FontStyle flag. The getter is True only when a selection font exists and
    ''' contains that flag, so it reads False whenever SelectionFont is Nothing.
    ''' </summary>
    Private Property zzzSelStyle(style As FontStyle) As Boolean
        Get
            Return MyBase.SelectionFont IsNot Nothing AndAlso MyBase.SelectionFont.Style.HasFlag(style)
        End Get
        Set(value As Boolean)
            ' Falls back to the control font when the selection has none, so the setter always has
            ' a font to copy family and size from.
            Dim f As Font = If(MyBase.SelectionFont, MyBase.Font)
            ' The flag is OR-ed in or masked out, leaving other styles alone: with f Bold Or
            ' Italic, setting Underline to True gives Bold Or Italic Or Underline, and setting
            ' Bold to False gives Italic. A new Font is built each time because a Font's style
            ' cannot be changed in place.
            MyBase.SelectionFont = New Font(f, If(value, f.Style Or style, f.Style And Not style))
        End Set
    End Property

End Class
