' VB6 forms over Windows Forms: the VB6 life cycle (Load, Activate, QueryUnload(Cancel, UnloadMode), Unload(Cancel)),
' the form's event procedures Form_Load etc. joined by name where no Handles clause joins them, control arrays whose
' element events reach the form's <array>_<event>(Index, ...) procedures, twips geometry and VB6 graphics.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports VBLibrary.Events

<VB6Object("VB.Form")>
Public Class VB6Form
    Inherits Form
    Implements IVB6ComponentContainer, IVB6GraphicsContainer, IVB6GraphicsSupport

    Private ReadOnly _canvas As VB6ControlCanvas
    Private ReadOnly _components6 As New List(Of Component)
    Private _tooltip As ToolTip
    Private _objectIsInitializing As Boolean
    Private _componentsInitialized As Boolean
    Private _loaded As Boolean
    Private _unloaded As Boolean
    Private _eventProceduresJoined As Boolean
    Private _closingStatus As FormClosingStatus = FormClosingStatus.NonClosing

    Public Sub New()
        MyBase.New()
        _canvas = New VB6ControlCanvas(Me)
        InitializeComponents()
    End Sub

    ''' <summary>Builds the designer's controls (the migrated forms override it and call InitializeComponent).</summary>
    Protected Overridable Sub InitializeComponents()
    End Sub

    ''' <summary>
    ''' True while InitializeComponents builds the form. A form whose constructor builds it a second time after the
    ''' base constructor did starts again from an empty form, so that its controls exist once.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ObjectIsInitializing As Boolean
        Get
            Return _objectIsInitializing
        End Get
        Set(value As Boolean)
            If value AndAlso _componentsInitialized Then ClearComponents()
            _objectIsInitializing = value
            If Not value Then _componentsInitialized = True
        End Set
    End Property

    Private Sub ClearComponents()
        Dim oldControls = Controls.Cast(Of Control)().ToList()
        Controls.Clear()
        For Each c In oldControls
            c.Dispose()
        Next
        Dim t As Type = [GetType]()
        Do While t IsNot GetType(VB6Form)
            Dim f As FieldInfo = t.GetField("components", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
            If f IsNot Nothing AndAlso GetType(IContainer).IsAssignableFrom(f.FieldType) Then
                Dim container = TryCast(f.GetValue(Me), IContainer)
                If container IsNot Nothing Then container.Dispose()
                f.SetValue(Me, Nothing)
            End If
            t = t.BaseType
        Loop
        _components6.Clear()
    End Sub

#Region "VB6 events"

    Public Shadows Event Load As VB6EventHandler
    Public Event Activate As VB6EventHandler
    Public Shadows Event Deactivate As VB6EventHandler
    Public Event QueryUnload As VB6QueryUnloadEventHandler
    Public Event Unload As VB6ByrefShortEventHandler
    Public Shadows Event Paint As VB6EventHandler
    Public Shadows Event Resize As VB6EventHandler
    Public Shadows Event Click As VB6EventHandler
    Public Event DblClick As VB6EventHandler
    Public Shadows Event KeyDown As VB6KeyEventHandler
    Public Shadows Event KeyPress As VB6KeyPressEventHandler
    Public Shadows Event KeyUp As VB6KeyEventHandler
    Public Shadows Event MouseDown As VB6MouseEventHandler
    Public Shadows Event MouseMove As VB6MouseEventHandler
    Public Shadows Event MouseUp As VB6MouseEventHandler

    ''' <summary>The prefix of the form's event procedures (MDIForm_ for an MDI form).</summary>
    Protected Overridable ReadOnly Property EventProcedurePrefix As String
        Get
            Return "Form_"
        End Get
    End Property

    ''' <summary>
    ''' Joins the form's event procedures that no Handles clause joins: Form_Load, Form_Unload, Form_QueryUnload ... to
    ''' the form's events, and &lt;array&gt;_&lt;event&gt;(Index, ...) to the events of each element of its control arrays.
    ''' </summary>
    Private Sub JoinEventProcedures()
        If _eventProceduresJoined Then Return
        _eventProceduresJoined = True
        DropFirstBuild()
        For Each ev As EventInfo In GetType(VB6Form).GetEvents(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.DeclaredOnly)
            Dim field As FieldInfo = GetType(VB6Form).GetField(ev.Name & "Event", BindingFlags.Instance Or BindingFlags.NonPublic)
            If field Is Nothing Then Continue For
            Dim method As MethodInfo = VB6EventJoiner.FindProcedure([GetType](), GetType(VB6Form), EventProcedurePrefix & ev.Name)
            If method Is Nothing Then Continue For
            Dim current = CType(field.GetValue(Me), [Delegate])
            If current IsNot Nothing AndAlso current.GetInvocationList().Any(Function(d) d.Target Is Me AndAlso d.Method = method) Then Continue For
            VB6EventJoiner.Join(Me, ev, Me, method, Nothing)
        Next
        VB6EventJoiner.JoinControlArrays(Me, GetType(VB6Form))
    End Sub

    ''' <summary>
    ''' A designer form with no constructor of its own is built twice: this class's constructor runs InitializeComponents,
    ''' then the constructor that the compiler gives a designer form runs InitializeComponent again, and the form's fields
    ''' (so its Handles clauses) hold the second build. The first build's controls leave the form, and the control arrays
    ''' that InitializeComponents made of them take the second build's elements of the same names.
    ''' </summary>
    Private Sub DropFirstBuild()
        Dim current As New Dictionary(Of String, Object)()
        Dim t As Type = [GetType]()
        Do While t IsNot Nothing AndAlso t IsNot GetType(VB6Form)
            For Each f In t.GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
                Dim value As Object = f.GetValue(Me)
                Dim name As String = If(TryCast(value, Control)?.Name, TryCast(value, ToolStripItem)?.Name)
                If Not String.IsNullOrEmpty(name) AndAlso Not current.ContainsKey(name) Then current(name) = value
            Next
            t = t.BaseType
        Loop
        Dim firstBuild = Controls.Cast(Of Control)().Where(Function(c) current.ContainsKey(c.Name) AndAlso current(c.Name) IsNot c).ToList()
        If firstBuild.Count = 0 Then Return
        For Each c In firstBuild
            Controls.Remove(c)
            c.Dispose()
        Next
        t = [GetType]()
        Do While t IsNot Nothing AndAlso t IsNot GetType(VB6Form)
            For Each f In t.GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
                TryCast(f.GetValue(Me), IVB6ControlArray)?.Rebind(current)
            Next
            t = t.BaseType
        Loop
    End Sub

    ''' <summary>
    ''' The second build's first control on the form (its designer adds them once every field holds the second build)
    ''' drops the first build then, so that code run before the form loads reaches the controls shown and the control
    ''' arrays' elements among them (the main window's menus, filled before it is shown).
    ''' </summary>
    Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
        MyBase.OnControlAdded(e)
        If _componentsInitialized AndAlso Not _objectIsInitializing AndAlso Not String.IsNullOrEmpty(e.Control.Name) AndAlso
           Controls.Cast(Of Control)().Any(Function(c) c IsNot e.Control AndAlso c.Name = e.Control.Name) Then DropFirstBuild()
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        If Not _loaded Then RunLoad()
        MyBase.OnLoad(e)
    End Sub

    ''' <summary>A form unloaded in its own Load (VB6: Unload Me) is gone, as on Windows it is neither moved nor shown after
    ''' Load (Mono's MDI manager and the Shown handlers fail on it).</summary>
    Protected Overrides Sub OnLocationChanged(e As EventArgs)
        If Not IsDisposed Then MyBase.OnLocationChanged(e)
    End Sub

    Protected Overrides Sub OnShown(e As EventArgs)
        If Not IsDisposed Then MyBase.OnShown(e)
    End Sub

    ''' <summary>
    ''' Mono activates an MDI child twice as it shows: as it turns visible (the parent's ActiveControl becomes the
    ''' child, whose first control takes the focus), then again at the end of Form.SetVisibleCore unless the form shows
    ''' without activation; that second time the focus goes to the form and the parent's ActiveControl is set to the
    ''' child once more, which raises Leave on the child's first control before the user has left it. A child that is
    ''' already the parent's ActiveControl is not activated again, so its first control keeps the focus.
    ''' </summary>
    Protected Overrides ReadOnly Property ShowWithoutActivation As Boolean
        Get
            If Type.GetType("Mono.Runtime") IsNot Nothing AndAlso IsMdiChild AndAlso MdiParent.ActiveControl Is Me Then Return True
            Return MyBase.ShowWithoutActivation
        End Get
    End Property

    ''' <summary>VB6 Load: the form's Load event runs once, when the form is loaded (by Load6 or when first shown).</summary>
    Public Sub PerformLoad()
        If _loaded Then Return
        Dim h As IntPtr = Handle
        RunLoad()
    End Sub

    Private Sub RunLoad()
        _loaded = True
        _unloaded = False
        JoinEventProcedures()
        VB6ControlSupport.ApplyToolTips(Me, Me)
        VB6Forms.AddLoadedForm(Me)
        RaiseEvent Load()
    End Sub

    Protected Overrides Sub OnActivated(e As EventArgs)
        MyBase.OnActivated(e)
        RaiseEvent Activate()
    End Sub

    Protected Overrides Sub OnDeactivate(e As EventArgs)
        MyBase.OnDeactivate(e)
        RaiseEvent Deactivate()
    End Sub

    ''' <summary>QueryUnload, then Unload; either cancels by setting Cancel to a value other than 0.</summary>
    Private Function RunUnload(unloadMode As VBRUN.QueryUnloadConstants) As Boolean
        JoinEventProcedures()
        Dim cancel As Short = 0
        Dim mode As Short = CShort(unloadMode)
        RaiseEvent QueryUnload(cancel, mode)
        If cancel <> 0 Then Return False
        RaiseEvent Unload(cancel)
        If cancel <> 0 Then Return False
        _unloaded = True
        _loaded = False
        VB6Forms.RemoveLoadedForm(Me)
        Return True
    End Function

    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        MyBase.OnFormClosing(e)
        If e.Cancel OrElse _unloaded Then Return
        ' A modal form that hid itself (a VB6 dialog's OK) ends its ShowDialog, whose end raises FormClosing: the form
        ' stays loaded with its values until the caller unloads it, as in VB6.
        If Modal AndAlso Not Visible AndAlso _closingStatus <> FormClosingStatus.ClosingByCode Then Return
        Dim mode As VBRUN.QueryUnloadConstants
        If _closingStatus = FormClosingStatus.ClosingByCode Then
            mode = VBRUN.QueryUnloadConstants.vbFormCode
        Else
            Select Case e.CloseReason
                Case CloseReason.WindowsShutDown : mode = VBRUN.QueryUnloadConstants.vbAppWindows
                Case CloseReason.TaskManagerClosing : mode = VBRUN.QueryUnloadConstants.vbAppTaskManager
                Case CloseReason.MdiFormClosing : mode = VBRUN.QueryUnloadConstants.vbFormMDIForm
                Case CloseReason.FormOwnerClosing : mode = VBRUN.QueryUnloadConstants.vbFormOwner
                Case CloseReason.ApplicationExitCall : mode = VBRUN.QueryUnloadConstants.vbFormCode
                Case Else : mode = VBRUN.QueryUnloadConstants.vbFormControlMenu
            End Select
        End If
        If RunUnload(mode) Then Return
        e.Cancel = True
        ' Mono's Form.Close marks the form closed once its closing returns, cancelled or not, and a closed form is no
        ' longer Form.ActiveForm (the program's field checks then give up): a cancelled unload leaves a form that stays
        ' shown as it was.
        If Visible Then BeginInvoke(New Action(Sub() GetType(Form).GetField("closed", BindingFlags.Instance Or BindingFlags.NonPublic)?.SetValue(Me, False)))
    End Sub

    Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
        MyBase.OnFormClosed(e)
        _closingStatus = FormClosingStatus.NonClosing
        If Not _loaded Then VB6Forms.RemoveLoadedForm(Me)
    End Sub

    ''' <summary>VB6 Unload of this form by the program (Unload6).</summary>
    Friend Sub UnloadByCode()
        If IsDisposed Then Return
        If Visible OrElse Modal Then
            _closingStatus = FormClosingStatus.ClosingByCode
            Try
                Close()
            Finally
                If Not IsDisposed Then _closingStatus = FormClosingStatus.NonClosing
            End Try
        ElseIf _loaded Then
            If RunUnload(VBRUN.QueryUnloadConstants.vbFormCode) Then Dispose()
        End If
    End Sub

    ''' <summary>A disposed form is no longer among the loaded forms (VB6: the form object is gone).</summary>
    Protected Overrides Sub Dispose(disposing As Boolean)
        VB6Forms.RemoveLoadedForm(Me)
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>VB6 End: the form goes without QueryUnload or Unload.</summary>
    Friend Sub EndApplication()
        _unloaded = True
        VB6Forms.RemoveLoadedForm(Me)
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        _canvas.Paint(e.Graphics)
        RaiseEvent Paint()
    End Sub

    Protected Overrides Sub OnResize(e As EventArgs)
        MyBase.OnResize(e)
        If _loaded Then RaiseEvent Resize()
    End Sub

    ''' <summary>
    ''' Mono leaves the MDI window manager's SizeChanged handler on a form whose MdiParent goes back to Nothing, and
    ''' the border style it sets next reaches that handler, which reads form.MdiParent (NullReferenceException). In
    ''' that passage the form is neither an MDI child, nor top level, nor in a container: it is laid out, and the
    ''' handlers are not run.
    ''' </summary>
    Protected Overrides Sub OnSizeChanged(e As EventArgs)
        If MdiParent Is Nothing AndAlso Not TopLevel AndAlso Parent Is Nothing AndAlso Not IsMdiContainer Then
            OnResize(e)
            Return
        End If
        MyBase.OnSizeChanged(e)
    End Sub

    ''' <summary>
    ''' Mono also leaves the MDI window manager's other handlers (location, visibility, text, closing) on a form whose
    ''' MdiParent goes back to Nothing; they read form.MdiParent too, and a form then shown modally never comes up.
    ''' They go with the MDI parent.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property MdiParent As Form
        Get
            Return MyBase.MdiParent
        End Get
        Set(value As Form)
            Dim eraFilho As Boolean = MyBase.MdiParent IsNot Nothing
            MyBase.MdiParent = value
            If value IsNot Nothing OrElse Not eraFilho Then Return
            For Each chave In {GetType(Control), GetType(Form)}.SelectMany(Function(t) t.GetFields(BindingFlags.NonPublic Or BindingFlags.Static)).Where(Function(c) c.FieldType Is GetType(Object)).Select(Function(c) c.GetValue(Nothing)).ToList()
                Dim manipuladores As [Delegate] = Events(chave)
                If manipuladores Is Nothing Then Continue For
                For Each m In manipuladores.GetInvocationList().Where(Function(d) d.Target IsNot Nothing AndAlso d.Target.GetType().Name = "MdiWindowManager")
                    Events.RemoveHandler(chave, m)
                Next
            Next
        End Set
    End Property

    Protected Overrides Sub OnClick(e As EventArgs)
        MyBase.OnClick(e)
        RaiseEvent Click()
    End Sub

    Protected Overrides Sub OnDoubleClick(e As EventArgs)
        MyBase.OnDoubleClick(e)
        RaiseEvent DblClick()
    End Sub

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        Dim keyCode As Short = CShort(e.KeyCode And Keys.KeyCode)
        Dim shift As Short = VB6Utils.ToVB6Shift(e.Modifiers)
        RaiseEvent KeyDown(keyCode, shift)
        If keyCode = 0 Then e.Handled = True : e.SuppressKeyPress = True
    End Sub

    Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
        MyBase.OnKeyUp(e)
        Dim keyCode As Short = CShort(e.KeyCode And Keys.KeyCode)
        Dim shift As Short = VB6Utils.ToVB6Shift(e.Modifiers)
        RaiseEvent KeyUp(keyCode, shift)
        If keyCode = 0 Then e.Handled = True
    End Sub

    Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        Dim original As Short = CShort(AscW(e.KeyChar))
        Dim keyAscii As Short = original
        RaiseEvent KeyPress(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        ElseIf keyAscii <> original Then
            e.KeyChar = ChrW(keyAscii)
        End If
    End Sub

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        Dim button As Short = VB6Utils.ToVB6Button(e.Button), shift As Short = VB6Utils.ToVB6Shift(ModifierKeys)
        Dim x As Single = _canvas.FromPixelsX(e.X), y As Single = _canvas.FromPixelsY(e.Y)
        RaiseEvent MouseDown(button, shift, x, y)
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        Dim button As Short = VB6Utils.ToVB6Button(MouseButtons), shift As Short = VB6Utils.ToVB6Shift(ModifierKeys)
        Dim x As Single = _canvas.FromPixelsX(e.X), y As Single = _canvas.FromPixelsY(e.Y)
        RaiseEvent MouseMove(button, shift, x, y)
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        Dim button As Short = VB6Utils.ToVB6Button(e.Button), shift As Short = VB6Utils.ToVB6Shift(ModifierKeys)
        Dim x As Single = _canvas.FromPixelsX(e.X), y As Single = _canvas.FromPixelsY(e.Y)
        RaiseEvent MouseUp(button, shift, x, y)
    End Sub

#End Region

#Region "VB6 properties and methods"

    ''' <summary>VB6 Show: modal (1) waits until the form is hidden or unloaded.</summary>
    Public Overloads Sub Show(modal As Integer, Optional ownerForm As Object = Nothing)
        If modal <> 0 Then
            ' Mono leaves the other forms disabled when a modal form hides itself instead of closing (Cancel in
            ' QueryUnload, then Hide: the form stays loaded), so those enabled before are enabled again.
            Dim habilitados = Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot Me AndAlso f.Enabled).ToList()
            ' Windows gives the focus back to the control that had it when a modal form closes (it activates the owner
            ' again); Mono without a window manager leaves it on no window, and the keys that follow (a look-up's Tab,
            ' Alt+G) went nowhere. Where Mono has no active form (none activated without a window manager, as the main
            ' window after the login), it is the control that has the keyboard, or the form itself.
            Dim focused As Control = Screen6.ActiveControl
            Dim teclado As Control = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.ContainsFocus)
            Do While focused Is Nothing AndAlso teclado IsNot Nothing
                If teclado.Focused Then focused = teclado Else teclado = teclado.Controls.Cast(Of Control)().FirstOrDefault(Function(c) c.ContainsFocus)
            Loop
            Dim owner = TryCast(ownerForm, IWin32Window)
            If owner IsNot Nothing Then ShowDialog(owner) Else ShowDialog()
            ' A modal form that was unloaded is gone, as in VB6 (a closed dialog is only hidden): its default instance
            ' comes back fresh at the next reference.
            If _unloaded AndAlso Not IsDisposed Then Dispose()
            For Each f In habilitados.Where(Function(x) Not x.IsDisposed)
                f.Enabled = True
            Next
            If focused IsNot Nothing AndAlso Not focused.IsDisposed AndAlso Not focused.ContainsFocus Then focused.Focus()
        Else
            Dim owner = TryCast(ownerForm, Form)
            If owner IsNot Nothing AndAlso Not IsMdiChild Then Me.Owner = owner
            MyBase.Show()
        End If
    End Sub

    Public Property Caption As String
        Get
            Return Text
        End Get
        Set(value As String)
            Text = value
        End Set
    End Property

    <DefaultValue(0), Category("Misc")>
    Public Property HelpContextID As Integer

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontName As String
        Get
            Return Font.Name
        End Get
        Set(value As String)
            Font = VB6Support.FontChangeName6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontSize As Single
        Get
            Return Font.SizeInPoints
        End Get
        Set(value As Single)
            Font = VB6Support.FontChangeSize6(Font, value)
        End Set
    End Property

    <DefaultValue(""), Category("DDE")>
    Public Property LinkTopic As String = ""

    <DefaultValue(0S), Category("DDE")>
    Public Property LinkMode As Short

    Private _mdiChild As Boolean

    ''' <summary>VB6 MDIChild: the form shows inside the program's MDI form (the VB6MdiForm that is open).</summary>
    <DefaultValue(False)>
    Public Property MDIChild As Boolean
        Get
            Return _mdiChild
        End Get
        Set(value As Boolean)
            _mdiChild = value
            If value AndAlso MdiParent Is Nothing AndAlso Not IsMdiContainer Then
                MdiParent = Application.OpenForms.OfType(Of VB6MdiForm)().FirstOrDefault()
            ElseIf Not value AndAlso MdiParent IsNot Nothing Then
                MdiParent = Nothing
            End If
        End Set
    End Property

    ''' <summary>The form's tool tip: the one that shows the controls' ToolTipText.</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property ToolTip1 As ToolTip
        Get
            Return TooltipControl
        End Get
    End Property

    Public Property MaxButton As Boolean
        Get
            Return MaximizeBox
        End Get
        Set(value As Boolean)
            MaximizeBox = value
        End Set
    End Property

    Public Property MinButton As Boolean
        Get
            Return MinimizeBox
        End Get
        Set(value As Boolean)
            MinimizeBox = value
        End Set
    End Property

    Public Shadows Property BorderStyle As VBRUN.FormBorderStyleConstants
        Get
            Select Case FormBorderStyle
                Case FormBorderStyle.None : Return VBRUN.FormBorderStyleConstants.vbBSNone
                Case FormBorderStyle.FixedSingle, FormBorderStyle.Fixed3D : Return VBRUN.FormBorderStyleConstants.vbFixedSingle
                Case FormBorderStyle.FixedDialog : Return VBRUN.FormBorderStyleConstants.vbFixedDialog
                Case FormBorderStyle.FixedToolWindow : Return VBRUN.FormBorderStyleConstants.vbFixedToolWindow
                Case FormBorderStyle.SizableToolWindow : Return VBRUN.FormBorderStyleConstants.vbSizableToolWindow
                Case Else : Return VBRUN.FormBorderStyleConstants.vbSizable
            End Select
        End Get
        Set(value As VBRUN.FormBorderStyleConstants)
            Select Case value
                Case VBRUN.FormBorderStyleConstants.vbBSNone : FormBorderStyle = FormBorderStyle.None
                Case VBRUN.FormBorderStyleConstants.vbFixedSingle : FormBorderStyle = FormBorderStyle.FixedSingle
                Case VBRUN.FormBorderStyleConstants.vbFixedDialog : FormBorderStyle = FormBorderStyle.FixedDialog
                Case VBRUN.FormBorderStyleConstants.vbFixedToolWindow : FormBorderStyle = FormBorderStyle.FixedToolWindow
                Case VBRUN.FormBorderStyleConstants.vbSizableToolWindow : FormBorderStyle = FormBorderStyle.SizableToolWindow
                Case Else : FormBorderStyle = FormBorderStyle.Sizable
            End Select
        End Set
    End Property

    Public Property StartUpPosition As VBRUN.StartUpPositionConstants
        Get
            Select Case StartPosition
                Case FormStartPosition.CenterParent : Return VBRUN.StartUpPositionConstants.vbStartUpOwner
                Case FormStartPosition.CenterScreen : Return VBRUN.StartUpPositionConstants.vbStartUpScreen
                Case FormStartPosition.WindowsDefaultLocation : Return VBRUN.StartUpPositionConstants.vbStartUpWindowsDefault
                Case Else : Return VBRUN.StartUpPositionConstants.vbStartUpManual
            End Select
        End Get
        Set(value As VBRUN.StartUpPositionConstants)
            Select Case value
                Case VBRUN.StartUpPositionConstants.vbStartUpOwner : StartPosition = FormStartPosition.CenterParent
                Case VBRUN.StartUpPositionConstants.vbStartUpScreen : StartPosition = FormStartPosition.CenterScreen
                Case VBRUN.StartUpPositionConstants.vbStartUpWindowsDefault : StartPosition = FormStartPosition.WindowsDefaultLocation
                Case Else : StartPosition = FormStartPosition.Manual
            End Select
        End Set
    End Property

    Private _mousePointer As VBRUN.MousePointerConstants

    Public Property MousePointer As VBRUN.MousePointerConstants
        Get
            Return _mousePointer
        End Get
        Set(value As VBRUN.MousePointerConstants)
            _mousePointer = value
            UseWaitCursor = value = VBRUN.MousePointerConstants.vbHourglass OrElse value = VBRUN.MousePointerConstants.vbArrowHourglass
        End Set
    End Property

    Public ReadOnly Property hWnd As Integer
        Get
            Return VB6Utils.GetControlHandle(Me)
        End Get
    End Property

    Public Property Picture As Image
        Get
            Return BackgroundImage
        End Get
        Set(value As Image)
            BackgroundImage = value
        End Set
    End Property

    ''' <summary>The control that has the focus (inside containers too).</summary>
    Public ReadOnly Property ActiveControl6 As Object
        Get
            Dim c As Control = ActiveControl
            Do While TypeOf c Is ContainerControl AndAlso Not TypeOf c Is UserControl AndAlso CType(c, ContainerControl).ActiveControl IsNot Nothing
                c = CType(c, ContainerControl).ActiveControl
            Loop
            Return c
        End Get
    End Property

    Private _controls6 As VB6ControlCollection

    ''' <summary>VB6 Controls: every control of the form, those inside containers and its menus included.</summary>
    Public ReadOnly Property Controls6 As VB6ControlCollection Implements IVB6ComponentContainer.Controls6
        Get
            If _controls6 Is Nothing Then _controls6 = New VB6ControlCollection(Me)
            Return _controls6
        End Get
    End Property

    ''' <summary>VB6 PopupMenu: shows a menu's items as a context menu at the mouse (or at x, y).</summary>
    Public Sub PopupMenu(menu As ToolStripMenuItem, Optional flags As Object = Nothing, Optional x As Object = Nothing, Optional y As Object = Nothing, Optional defaultMenu As Object = Nothing)
        Dim strip As New ContextMenuStrip()
        Dim items = menu.DropDownItems.Cast(Of ToolStripItem)().ToList()
        ' Taken out of the menu first (and out of the strip when they go back): Mono leaves an item added to another
        ' strip in its old one too, drawn and clicked only there (a VB6 popup menu is hidden).
        menu.DropDownItems.Clear()
        strip.Items.AddRange(items.ToArray())
        AddHandler strip.Closed, Sub(s, e)
                                     strip.Items.Clear()
                                     menu.DropDownItems.AddRange(items.ToArray())
                                 End Sub
        If x IsNot Nothing AndAlso y IsNot Nothing Then
            strip.Show(Me, New Point(CInt(_canvas.ToPixelsX(CSng(x))), CInt(_canvas.ToPixelsY(CSng(y)))))
        Else
            strip.Show(Me, PointToClient(MousePosition))
        End If
    End Sub

    Public Sub SetFocus()
        MyBase.Activate()
    End Sub

    Public Sub ZOrder(Optional position As Integer = 0)
        If position = 0 Then BringToFront() Else SendToBack()
    End Sub

    ''' <summary>VB6 PrintForm: prints the image of the form.</summary>
    Public Sub PrintForm()
        Using bmp As New Bitmap(Width6Pixels, Height6Pixels)
            DrawToBitmap(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height))
            VB6Utils.ProcessPrintForm(bmp)
        End Using
    End Sub

    Private ReadOnly Property Width6Pixels As Integer
        Get
            Return MyBase.Width
        End Get
    End Property

    Private ReadOnly Property Height6Pixels As Integer
        Get
            Return MyBase.Height
        End Get
    End Property

    ''' <summary>Position and size of the form in twips, as VB6 gives them whatever the ScaleMode.</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Left As Single
        Get
            Return MyBase.Left * VB6Utils.TwipsPerPixelX
        End Get
        Set(value As Single)
            MyBase.Left = CInt(value / VB6Utils.TwipsPerPixelX)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Top As Single
        Get
            Return MyBase.Top * VB6Utils.TwipsPerPixelY
        End Get
        Set(value As Single)
            MyBase.Top = CInt(value / VB6Utils.TwipsPerPixelY)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Width As Single
        Get
            Return MyBase.Width * VB6Utils.TwipsPerPixelX
        End Get
        Set(value As Single)
            MyBase.Width = CInt(value / VB6Utils.TwipsPerPixelX)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Height As Single
        Get
            Return MyBase.Height * VB6Utils.TwipsPerPixelY
        End Get
        Set(value As Single)
            MyBase.Height = CInt(value / VB6Utils.TwipsPerPixelY)
        End Set
    End Property

    Public Sub Move(left As Single, Optional top As Object = Nothing, Optional width As Object = Nothing, Optional height As Object = Nothing)
        Me.Left = left
        If top IsNot Nothing Then Me.Top = CSng(top)
        If width IsNot Nothing Then Me.Width = CSng(width)
        If height IsNot Nothing Then Me.Height = CSng(height)
    End Sub

#End Region

#Region "VB6 graphics"

    <DefaultValue(False)>
    Public Property AutoRedraw As Boolean

    Public Property ScaleMode As VBRUN.ScaleModeConstants Implements IVB6ControlContainer.ScaleMode
        Get
            Return _canvas.ScaleMode
        End Get
        Set(value As VBRUN.ScaleModeConstants)
            _canvas.ScaleMode = value
        End Set
    End Property

    Public Property ScaleLeft As Single Implements IVB6GraphicsContainer.ScaleLeft
        Get
            Return _canvas.ScaleLeft
        End Get
        Set(value As Single)
            _canvas.ScaleLeft = value
        End Set
    End Property

    Public Property ScaleTop As Single Implements IVB6GraphicsContainer.ScaleTop
        Get
            Return _canvas.ScaleTop
        End Get
        Set(value As Single)
            _canvas.ScaleTop = value
        End Set
    End Property

    Public Property ScaleWidth As Single Implements IVB6GraphicsContainer.ScaleWidth
        Get
            Return _canvas.ScaleWidth
        End Get
        Set(value As Single)
            _canvas.ScaleWidth = value
        End Set
    End Property

    Public Property ScaleHeight As Single Implements IVB6GraphicsContainer.ScaleHeight
        Get
            Return _canvas.ScaleHeight
        End Get
        Set(value As Single)
            _canvas.ScaleHeight = value
        End Set
    End Property

    Public Property CurrentX As Single Implements IVB6GraphicsSupport.CurrentX
        Get
            Return _canvas.CurrentX
        End Get
        Set(value As Single)
            _canvas.CurrentX = value
        End Set
    End Property

    Public Property CurrentY As Single Implements IVB6GraphicsSupport.CurrentY
        Get
            Return _canvas.CurrentY
        End Get
        Set(value As Single)
            _canvas.CurrentY = value
        End Set
    End Property

    Public Property DrawStyle As VBRUN.DrawStyleConstants Implements IVB6GraphicsSupport.DrawStyle
        Get
            Return _canvas.DrawStyle
        End Get
        Set(value As VBRUN.DrawStyleConstants)
            _canvas.DrawStyle = value
        End Set
    End Property

    Public Property DrawWidth As Integer
        Get
            Return _canvas.DrawWidth
        End Get
        Set(value As Integer)
            _canvas.DrawWidth = value
        End Set
    End Property

    Public Property DrawMode As VBRUN.DrawModeConstants
        Get
            Return _canvas.DrawMode
        End Get
        Set(value As VBRUN.DrawModeConstants)
            _canvas.DrawMode = value
        End Set
    End Property

    Public Property FillColor As Color
        Get
            Return _canvas.FillColor
        End Get
        Set(value As Color)
            _canvas.FillColor = value
        End Set
    End Property

    Public Property FillStyle As VBRUN.FillStyleConstants
        Get
            Return _canvas.FillStyle
        End Get
        Set(value As VBRUN.FillStyleConstants)
            _canvas.FillStyle = value
        End Set
    End Property

    Private Property IVB6GraphicsSupport_ForeColor As Color Implements IVB6GraphicsSupport.ForeColor
        Get
            Return ForeColor
        End Get
        Set(value As Color)
            ForeColor = value
        End Set
    End Property

    Private Property IVB6GraphicsSupport_BackColor As Color Implements IVB6GraphicsSupport.BackColor
        Get
            Return BackColor
        End Get
        Set(value As Color)
            BackColor = value
        End Set
    End Property

    Private Property IVB6GraphicsSupport_Font As Font Implements IVB6GraphicsSupport.Font
        Get
            Return Font
        End Get
        Set(value As Font)
            Font = value
        End Set
    End Property

    Protected Overrides Sub OnForeColorChanged(e As EventArgs)
        MyBase.OnForeColorChanged(e)
        If _canvas IsNot Nothing Then _canvas.ForeColor = ForeColor
    End Sub

    Public Sub Cls()
        _canvas.Clear(BackColor)
    End Sub

    Public Sub Line(options As VBRUN.GraphicsOptions, x1 As Single, y1 As Single, x2 As Single, y2 As Single, Optional color As Object = Nothing) Implements IVB6GraphicsSupport.Line
        _canvas.Line(options, x1, y1, x2, y2, color)
    End Sub

    Public Sub Line(options As VBRUN.GraphicsOptions, x2 As Single, y2 As Single, Optional color As Integer = Integer.MinValue) Implements IVB6GraphicsSupport.Line
        _canvas.Line(options, x2, y2, color)
    End Sub

    Public Sub Circle(options As VBRUN.GraphicsOptions, x As Single, y As Single, radius As Single, Optional color As Object = Nothing, Optional arcStart As Double = 0, Optional arcEnd As Double = 6.283185307179586, Optional aspect As Single = 1) Implements IVB6GraphicsSupport.Circle
        _canvas.Circle(options, x, y, radius, color, arcStart, arcEnd, aspect)
    End Sub

    Public Sub PSet(options As VBRUN.GraphicsOptions, x As Single, y As Single, Optional color As Object = Nothing) Implements IVB6GraphicsSupport.PSet
        _canvas.PSet(options, x, y, color)
    End Sub

    Public Sub Print(ParamArray arguments() As Object) Implements IVB6GraphicsSupport.Print
        _canvas.Print(arguments)
    End Sub

    Public Sub PaintPicture(picture As Image, x1 As Single, y1 As Single, Optional width1 As Object = Nothing, Optional height1 As Object = Nothing, Optional x2 As Object = Nothing, Optional y2 As Object = Nothing, Optional width2 As Object = Nothing, Optional height2 As Object = Nothing, Optional opcode As Object = Nothing)
        _canvas.PaintPicture(picture, x1, y1, width1, height1, x2, y2, width2, height2)
    End Sub

    Public Sub Scale(ParamArray args() As Single) Implements IVB6GraphicsSupport.Scale
        _canvas.Scale(args)
    End Sub

    Public Function TextWidth(text As String) As Single Implements IVB6GraphicsSupport.TextWidth
        Return _canvas.TextWidth(text)
    End Function

    Public Function TextHeight(text As String) As Single Implements IVB6GraphicsSupport.TextHeight
        Return _canvas.TextHeight(text)
    End Function

    Public Function ScaleX(width As Single, Optional fromScale As Integer = -1, Optional toScale As Integer = -1) As Single Implements IVB6ControlContainer.ScaleX
        Return _canvas.ScaleX(width, fromScale, toScale)
    End Function

    Public Function ScaleY(height As Single, Optional fromScale As Integer = -1, Optional toScale As Integer = -1) As Single Implements IVB6ControlContainer.ScaleY
        Return _canvas.ScaleY(height, fromScale, toScale)
    End Function

    Private Function ToPixelsX(x As Single, Optional isSize As Boolean = False) As Integer Implements IVB6ControlContainer.ToPixelsX
        Return CInt(Math.Round(_canvas.ToPixelsX(x, isSize)))
    End Function

    Private Function ToPixelsY(y As Single, Optional isSize As Boolean = False, Optional ignoreMenu As Boolean = False) As Integer Implements IVB6ControlContainer.ToPixelsY
        Return CInt(Math.Round(_canvas.ToPixelsY(y, isSize)))
    End Function

    Private Function FromPixelsX(x As Integer, Optional isSize As Boolean = False) As Single Implements IVB6ControlContainer.FromPixelsX
        Return _canvas.FromPixelsX(x, isSize)
    End Function

    Private Function FromPixelsY(y As Integer, Optional isSize As Boolean = False, Optional ignoreMenu As Boolean = False) As Single Implements IVB6ControlContainer.FromPixelsY
        Return _canvas.FromPixelsY(y, isSize)
    End Function

    Private Function AllocateGraphics(Optional defaultGraphics As Graphics = Nothing) As Graphics Implements IVB6ControlContainer.AllocateGraphics
        Return _canvas.AllocateGraphics()
    End Function

    Private Sub ReleaseGraphics(gr As Graphics) Implements IVB6ControlContainer.ReleaseGraphics
        gr.Dispose()
        Invalidate()
    End Sub

    Private Sub IVB6ControlContainer_Invalidate() Implements IVB6ControlContainer.Invalidate
        Invalidate()
    End Sub

#End Region

#Region "IVB6ComponentContainer"

    Private Function EventsAreDisabled() As Boolean Implements IVB6ComponentContainer.EventsAreDisabled
        Return _objectIsInitializing
    End Function

    Private ReadOnly Property Components6 As List(Of Component) Implements IVB6ComponentContainer.Components6
        Get
            Return _components6
        End Get
    End Property

    Private ReadOnly Property ComponentsNET As IContainer Implements IVB6ComponentContainer.ComponentsNET
        Get
            Dim t As Type = [GetType]()
            Do While t IsNot GetType(VB6Form)
                Dim f As FieldInfo = t.GetField("components", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
                If f IsNot Nothing Then Return TryCast(f.GetValue(Me), IContainer)
                t = t.BaseType
            Loop
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property TooltipControl As ToolTip Implements IVB6ComponentContainer.TooltipControl
        Get
            If _tooltip Is Nothing Then _tooltip = New ToolTip()
            Return _tooltip
        End Get
    End Property

#End Region

    Public Shared Widening Operator CType(obj As VB6Form) As VB6Variant
        Return VB6Variant.ConvertFromType(obj)
    End Operator

    Public Shared Widening Operator CType(var As VB6Variant) As VB6Form
        Return VB6Variant.ConvertToType(Of VB6Form)(var)
    End Operator

End Class

''' <summary>A VB6 MDI form: the parent of the program's MDI children; its event procedures are MDIForm_Load etc.</summary>
<VB6Object("VB.MDIForm")>
Public Class VB6MdiForm
    Inherits VB6Form

    Public Sub New()
        MyBase.New()
        IsMdiContainer = True
    End Sub

    Protected Overrides ReadOnly Property EventProcedurePrefix As String
        Get
            Return "MDIForm_"
        End Get
    End Property

End Class

''' <summary>The hidden form that owns the program while no form of its own is open.</summary>
Public Class VB6HiddenStartupForm
    Inherits Form
End Class
