Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Windows.Forms.VisualStyles

Imports VBLibrary

<ToolboxItem(True)> _
<VB6Object("prjFocuslessButton.ocxFocusButton")> _
<System.Drawing.ToolboxBitmap(GetType(Button))> _
Public Class SUFocusButton
    Inherits SUCommandButton


    ''' <summary>
    ''' Stays Nothing when visual styles are unavailable or disabled; the control then falls back to
    ''' standard focus cues.
    ''' </summary>
    Private Shared s_renderer As VisualStyleRenderer

    Shared Sub New()
        If VisualStyleInformation.IsSupportedByOS AndAlso VisualStyleInformation.IsEnabledByUser AndAlso VisualStyleRenderer.IsSupported Then
            Dim el As VisualStyleElement = VisualStyleElement.Button.PushButton.Normal
            s_renderer = New VisualStyleRenderer(el.ClassName, el.Part, 1)
        End If
    End Sub

    ''' <summary>
    ''' Flat, borderless graphical button whose hover and press tints are the Highlight color at
    ''' alpha 64 and 96.
    ''' </summary>
    Public Sub New()
        MyBase.FlatStyle = Windows.Forms.FlatStyle.Flat
        MyBase.Style = VBRUN.ButtonConstants.vbButtonGraphical
        MyBase.FlatAppearance.BorderSize = 0
        MyBase.FlatAppearance.MouseOverBackColor = Color.FromArgb(64, SystemColors.Highlight)
        MyBase.FlatAppearance.MouseDownBackColor = Color.FromArgb(96, SystemColors.Highlight)
        MyBase.TextImageRelation = TextImageRelation.ImageBeforeText
    End Sub

    ''' <summary>
    ''' While the renderer exists the standard cue is suppressed because OnPaint draws its own.
    ''' </summary>
    Protected Overrides ReadOnly Property ShowFocusCues() As Boolean
        Get
            Return s_renderer Is Nothing
        End Get
    End Property

    Protected Overrides Sub OnPaint(ByVal e As Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        ' Draw custom focus rect use current skin color
        If Not s_renderer Is Nothing AndAlso Me.Focused Then
            Dim sz As Size = MyBase.Size
            Dim rcBackground As Rectangle = s_renderer.GetBackgroundContentRectangle(e.Graphics, New Rectangle(0, 0, sz.Width, sz.Height))
            ' DrawRectangle paints one pixel past Width and Height, so shrink first, then grow 3
            ' on every side. A 50x20 content area becomes 49x19, then 55x25 starting 3 pixels up
            ' and left.
            rcBackground.Height -= 1
            rcBackground.Width -= 1
            rcBackground.Inflate(3, 3)
            Using br As New SolidBrush(Color.FromArgb(16, SystemColors.Highlight))
                Using pen As New Pen(Color.FromArgb(128, SystemColors.Highlight))
                    ' The fill goes first so the outline stays on top.
                    e.Graphics.FillRectangle(br, rcBackground)
                    e.Graphics.DrawRectangle(pen, rcBackground)
                End Using
            End Using
        End If
    End Sub

    Protected Overrides Function ProcessMnemonic(ByVal charCode As Char) As Boolean
        ' Mnemonics fire only while Alt is held, so plain letter keys do not click the button.
        ' Under Mono an MDI child's Alt keys are looked for from the main window through every open screen (the
        ' first button with the key takes it, hidden or not): only a button of the screen in use takes it. The focus
        ' stays in the field, as after a click (a command button's access key gives the button the focus).
        Dim tela As Form = FindForm()
        If (Control.ModifierKeys And Keys.Alt) = Keys.Alt AndAlso
           (tela Is Nothing OrElse Not tela.IsMdiChild OrElse tela.MdiParent.ActiveMdiChild Is tela) AndAlso IsMnemonic(charCode, Text) Then
            PerformClick()
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' A click leaves the focus in the field, as the VB6 focusless button did: under Mono the field's Leave would
    ''' otherwise come after the button's command (a field that Limpa emptied then checked and refused).
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        Const WM_LBUTTONDOWN As Integer = &H201
        If m.Msg = WM_LBUTTONDOWN Then SetStyle(ControlStyles.Selectable, False)
        Try
            MyBase.WndProc(m)
        Finally
            SetStyle(ControlStyles.Selectable, True)
        End Try
    End Sub

    ''' <summary>
    ''' Hidden, unserialized aliases kept for the legacy property names.
    ''' </summary>
    <VB6Translate("Picture")> _
    <Browsable(False)> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Obsolete()> _
    Public Shadows Property PictureEx() As Image
        Get
            Return MyBase.Picture
        End Get
        Set(ByVal value As Image)
            MyBase.Picture = value
        End Set
    End Property

    <VB6Translate("ToolTipText")> _
    <Browsable(False)> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Obsolete()> _
    Public Shadows Property ToolTip() As String
        Get
            Return MyBase.ToolTipText
        End Get
        Set(ByVal value As String)
            MyBase.ToolTipText = value
        End Set
    End Property

End Class
