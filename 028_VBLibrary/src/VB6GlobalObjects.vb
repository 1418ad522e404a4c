' VB6's Screen and App objects over Windows Forms.
Imports System.Drawing
Imports System.Windows.Forms

<VB6Object("VB.Screen")>
Public Class VB6Screen

    Private _mousePointer As VBRUN.MousePointerConstants

    ''' <summary>The program-wide mouse pointer: vbHourglass shows the wait cursor on every form, vbDefault gives back theirs.</summary>
    Public Property MousePointer As VBRUN.MousePointerConstants
        Get
            Return _mousePointer
        End Get
        Set(value As VBRUN.MousePointerConstants)
            _mousePointer = value
            Dim busy As Boolean = value = VBRUN.MousePointerConstants.vbHourglass OrElse value = VBRUN.MousePointerConstants.vbArrowHourglass
            Application.UseWaitCursor = busy
            Cursor.Current = If(busy, Cursors.WaitCursor, Cursors.Default)
        End Set
    End Property

    ''' <summary>Width of the screen in twips.</summary>
    Public ReadOnly Property Width As Single
        Get
            Return Screen.PrimaryScreen.Bounds.Width * TwipsPerPixelX
        End Get
    End Property

    Public ReadOnly Property Height As Single
        Get
            Return Screen.PrimaryScreen.Bounds.Height * TwipsPerPixelY
        End Get
    End Property

    Public ReadOnly Property TwipsPerPixelX As Single
        Get
            Return VB6Utils.TwipsPerPixelX
        End Get
    End Property

    Public ReadOnly Property TwipsPerPixelY As Single
        Get
            Return VB6Utils.TwipsPerPixelY
        End Get
    End Property

    ''' <summary>The active form (the active MDI child when the active form is an MDI parent).</summary>
    Public ReadOnly Property ActiveForm As Form
        Get
            Dim f As Form = Form.ActiveForm
            If f IsNot Nothing AndAlso f.IsMdiContainer AndAlso f.ActiveMdiChild IsNot Nothing Then f = f.ActiveMdiChild
            Return f
        End Get
    End Property

    ''' <summary>The control that has the focus on the active form.</summary>
    Public ReadOnly Property ActiveControl As Control
        Get
            Dim f As Form = ActiveForm
            If f Is Nothing Then Return Nothing
            Dim c As Control = f.ActiveControl
            Do While TypeOf c Is ContainerControl AndAlso CType(c, ContainerControl).ActiveControl IsNot Nothing AndAlso Not TypeOf c Is UserControl
                c = CType(c, ContainerControl).ActiveControl
            Loop
            Return c
        End Get
    End Property

End Class

<VB6Object("VB.App")>
Public Class VB6App

    ''' <summary>The folder of the program (without a final separator).</summary>
    Public ReadOnly Property Path As String
        Get
            Return IO.Path.GetDirectoryName(Application.ExecutablePath).TrimEnd(IO.Path.DirectorySeparatorChar)
        End Get
    End Property

    Public Property HelpFile As String = ""

    ''' <summary>The program's file name without its extension.</summary>
    Public ReadOnly Property EXEName As String
        Get
            Return IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath)
        End Get
    End Property

    Private _title As String

    ''' <summary>The program's title (its file name until one is given).</summary>
    Public Property Title As String
        Get
            Return If(_title, EXEName)
        End Get
        Set(value As String)
            _title = value
        End Set
    End Property

    ''' <summary>The program always starts on its own here (there is no COM to start it as an automation server).</summary>
    Public ReadOnly Property StartMode As VBRUN.ApplicationStartConstants
        Get
            Return VBRUN.ApplicationStartConstants.vbSModeStandalone
        End Get
    End Property

    Public ReadOnly Property ThreadID As Integer
        Get
            Return Threading.Thread.CurrentThread.ManagedThreadId
        End Get
    End Property

    Public ReadOnly Property hInstance As Integer
        Get
            Return Process.GetCurrentProcess().Handle.ToInt32()
        End Get
    End Property

End Class
