' VB6 user controls over Windows Forms: the base of the program's own controls (the grid, the masked edit, the button
' bar ...), with the VB6 events Show, EnterFocus and ExitFocus, VB6-shaped key and mouse events, Ambient, VB6
' graphics, the size in twips (WidthTwips/HeightTwips, the control's own view) and, as the other VB6 controls, the
' position and size in the container's scale (what the form's code sees).
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports VBLibrary.Events

''' <summary>
''' VB6Utils.ParseAssembly reads this attribute's ProgId and lists this class under it in
''' TypesWithProgID, so CreateObject6-style lookups can find it. The map keeps the first class found
''' for a ProgId, so a later class carrying the same one is not added.
''' </summary>
<VB6Object("VB.UserControl")>
Public Class VB6UserControl
    Inherits UserControl
    Implements IVB6Control, IVB6ComponentContainer, IVB6GraphicsContainer, IVB6GraphicsSupport, IVB6UserControl, ISupportInitialize

    ''' <summary>
    ''' Holds the VB6 drawing state: scale, current point, draw and fill settings. Every graphics
    ''' member of this class forwards to it. It is assigned only after MyBase.New returns, so an
    ''' override that the base constructor calls finds it Nothing; OnForeColorChanged checks for
    ''' that.
    ''' </summary>
    Private ReadOnly _canvas As VB6ControlCanvas
    ''' <summary>
    ''' Returned through IVB6ComponentContainer.Components6. VB6Utils.SetParentForm adds each
    ''' component to it once, because it checks Contains before adding.
    ''' </summary>
    Private ReadOnly _components6 As New List(Of Component)
    ''' <summary>
    ''' BoundControls hands out this same list instance, so callers add and remove bound controls on
    ''' it directly.
    ''' </summary>
    Private ReadOnly _boundControls As New List(Of IVB6BoundControl)
    ''' <summary>
    ''' True between BeginInit and EndInit, or while ObjectIsInitializing is set. EventsAreDisabled
    ''' reports it to the component container interface.
    ''' </summary>
    Private _objectIsInitializing As Boolean
    ''' <summary>
    ''' Never reset once set, so Show is raised at most once for each instance, even when Visible
    ''' later turns off and on again.
    ''' </summary>
    Private _shown As Boolean
    ''' <summary>
    ''' Makes Dispose run UserControl_Terminate_VB6 and dispose the tool tip only once, however many
    ''' times Dispose is called.
    ''' </summary>
    Private _terminated As Boolean

    Public Sub New()
        MyBase.New()
        ' Created after MyBase.New so that the canvas receives a constructed control.
        _canvas = New VB6ControlCanvas(Me)
        ' A ReadOnly auto-property can be assigned only here. The tool tip is served as
        ' TooltipControl and is disposed in Dispose.
        ToolTip1 = New ToolTip()
    End Sub

    ''' <summary>Builds the control's constituent controls (the derived controls override it and call it).</summary>
    Protected Overridable Sub InitializeComponents()
    End Sub

    ''' <summary>
    ''' Shares its flag with BeginInit and EndInit, so code can mark the control as initializing
    ''' without going through ISupportInitialize.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ObjectIsInitializing As Boolean Implements IVB6UserControl.ObjectIsInitializing
        Get
            Return _objectIsInitializing
        End Get
        Set(value As Boolean)
            _objectIsInitializing = value
        End Set
    End Property

    ''' <summary>
    ''' Designer-generated code calls BeginInit before it sets properties and EndInit after. An
    ''' override that does not call this base method leaves the flag unchanged.
    ''' </summary>
    Protected Overridable Sub BeginInit() Implements ISupportInitialize.BeginInit
        _objectIsInitializing = True
    End Sub

    Protected Overridable Sub EndInit() Implements ISupportInitialize.EndInit
        _objectIsInitializing = False
    End Sub

    ''' <summary>The tool tip of the control's constituent controls.</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property ToolTip1 As ToolTip

    ''' <summary>The ambient properties of the control's container.</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Ambient As VB6AmbientProperties
        Get
            ' A new object is returned on each read. It holds only this control and reads the
            ' parent's values on every property get, so they follow later changes to the parent.
            Return New VB6AmbientProperties(Me)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property BoundControls As List(Of IVB6BoundControl) Implements IVB6UserControl.BoundControls
        Get
            Return _boundControls
        End Get
    End Property

    ''' <summary>Runs when the control goes away, as VB6's UserControl_Terminate.</summary>
    Protected Overridable Sub UserControl_Terminate_VB6()
    End Sub

    ''' <summary>
    ''' Terminate code runs only on an explicit Dispose (disposing True), never from the finalizer
    ''' path. It runs before MyBase.Dispose tears down the constituent controls, so they can still
    ''' be used inside UserControl_Terminate_VB6.
    ''' </summary>
    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing AndAlso Not _terminated Then
            _terminated = True
            UserControl_Terminate_VB6()
            ToolTip1.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region "VB6 events"

    ''' <summary>
    ''' Raised from OnVisibleChanged the first time the control becomes visible while it has a
    ''' parent, outside design mode.
    ''' </summary>
    Public Event Show As VB6EventHandler
    ''' <summary>
    ''' Raised from OnEnter, that is, when the focus enters the control or any of its constituent
    ''' controls. ExitFocus is raised from OnLeave.
    ''' </summary>
    Public Event EnterFocus As VB6EventHandler
    Public Event ExitFocus As VB6EventHandler
    ''' <summary>
    ''' Raised by name through VB6EventDispatcher in OnDoubleClick rather than through RaiseEvent.
    ''' </summary>
    Public Event DblClick As VB6EventHandler
    ''' <summary>
    ''' Shadows hides the Control events of these names from code typed as VB6UserControl. The .NET
    ''' events still fire from the MyBase.OnXxx calls in the overrides below, and they fire before
    ''' the VB6-shaped ones.
    ''' </summary>
    Public Shadows Event KeyDown As VB6KeyEventHandler
    Public Shadows Event KeyPress As VB6KeyPressEventHandler
    Public Shadows Event KeyUp As VB6KeyEventHandler
    Public Shadows Event MouseDown As VB6MouseEventHandler
    Public Shadows Event MouseMove As VB6MouseEventHandler
    Public Shadows Event MouseUp As VB6MouseEventHandler
    Public Shadows Event DragDrop As VB6DragDropEventHandler
    Public Shadows Event DragOver As VB6DragOverEventHandler

    Protected Overrides Sub OnDragDrop(e As DragEventArgs)
        MyBase.OnDragDrop(e)
        ' The base handler runs first, so .NET DragDrop handlers see the drop before the VB6
        ' DragDrop event is raised.
        VB6ControlSupport.RaiseDragDrop(Me, e)
    End Sub

    Protected Overrides Sub OnDragOver(e As DragEventArgs)
        MyBase.OnDragOver(e)
        VB6ControlSupport.RaiseDragOver(Me, e)
    End Sub

    ''' <summary>VB6 Drag: vbBeginDrag starts dragging the control (as the Source of DragDrop).</summary>
    Public Sub Drag(Optional action As Integer = 1)
        VB6ControlSupport.Drag(Me, action)
    End Sub

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DragIcon As Image

    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        MyBase.OnVisibleChanged(e)
        ' Without the Parent check, a Visible change made before the control is placed in a
        ' container would use up the single Show. _shown is set before RaiseEvent, so a Show
        ' handler that toggles Visible cannot raise Show again.
        If Visible AndAlso Not _shown AndAlso Not DesignMode AndAlso Parent IsNot Nothing Then
            _shown = True
            RaiseEvent Show()
        End If
    End Sub

    ''' <summary>
    ''' Mono makes the window again on a change of BorderStyle and, showing the new one (WM_SHOWWINDOW), moves the
    ''' children's old windows into it before they are destroyed: they stayed there, unpainted, over the new ones and
    ''' took their clicks. The children get new windows anyway.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        ' WM_SHOWWINDOW is skipped only while the handle is being recreated and only under Mono,
        ' detected by the presence of the Mono.Runtime type. On every other path the message
        ' reaches the base WndProc.
        If m.Msg = &H18 AndAlso RecreatingHandle AndAlso Type.GetType("Mono.Runtime") IsNot Nothing Then Return
        ' For WM_KILLFOCUS, wParam is the window that receives the focus. It is kept for
        ' OnLostFocus, which the base WndProc raises from this same message.
        If m.Msg = &H8 Then _focusTo = m.WParam
        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' Handle of the window that took the focus at the last WM_KILLFOCUS. OnLostFocus reads it and
    ''' resets it to Zero, for which Control.FromHandle gives Nothing.
    ''' </summary>
    Private _focusTo As IntPtr

    ''' <summary>
    ''' VB6 raises a user control's LostFocus when the focus leaves it and its constituent controls, not when the control
    ''' passes the focus on to one of them (WM_KILLFOCUS naming its child), as it does when a form shows with it first: its
    ''' LostFocus code (a lookup's search) ran before the form was active, with no Screen.ActiveControl.
    ''' </summary>
    Protected Overrides Sub OnLostFocus(e As EventArgs)
        Dim target As Control = Control.FromHandle(_focusTo)
        _focusTo = IntPtr.Zero
        ' Example: the control passes the focus to its own TextBox, so wParam is that TextBox.
        ' FromHandle finds it, Contains is True, and the method returns without raising LostFocus;
        ' _lostFocusRaised stays False, so OnLeave raises LostFocus later. A window that is not
        ' one of this control's descendants, or no window at all, raises LostFocus here.
        If target IsNot Nothing AndAlso target IsNot Me AndAlso Contains(target) Then Return
        ' Tells OnLeave that LostFocus was already raised during this visit, so it is not raised
        ' twice.
        _lostFocusRaised = True
        MyBase.OnLostFocus(e)
    End Sub

    Private _lostFocusRaised As Boolean

    Protected Overrides Sub OnEnter(e As EventArgs)
        ' Reset on each entry, so each visit to the control gets exactly one LostFocus, either
        ' here in OnLostFocus or in OnLeave.
        _lostFocusRaised = False
        MyBase.OnEnter(e)
        RaiseEvent EnterFocus()
    End Sub

    Public Event Validate As VB6CancelEventHandler

    Protected Overrides Sub OnValidating(e As CancelEventArgs)
        MyBase.OnValidating(e)
        ' TakeIgnoredEvent clears the mark set by a derived control that raises Validate itself.
        ' Otherwise DispatchValidate copies e.Cancel into a Boolean, raises Validate with it
        ' ByRef, and writes it back. A handler that sets Cancel to True therefore cancels the .NET
        ' Validating, and the focus stays.
        If Not VB6Utils.TakeIgnoredEvent("Validate") Then VB6Utils.DispatchValidate(Me, e)
    End Sub

    ''' <summary>
    ''' The focus leaves the control from one of its constituent controls (the one it passed the focus on to), which
    ''' raises no LostFocus of the control's own: VB6 raises it then. The control that held the focus itself raises it
    ''' on losing it (before or after Leave).
    ''' </summary>
    Protected Overrides Sub OnLeave(e As EventArgs)
        MyBase.OnLeave(e)
        RaiseEvent ExitFocus()
        ' ExitFocus comes first. If the control itself held the focus, Focused is True and its own
        ' OnLostFocus raises the event. If a constituent control held it, Focused is False and the
        ' flag is still False, so LostFocus is raised here through MyBase. That skips this class's
        ' override and its child check.
        If Not Focused AndAlso Not _lostFocusRaised Then MyBase.OnLostFocus(e)
    End Sub

    Protected Overrides Sub OnDoubleClick(e As EventArgs)
        MyBase.OnDoubleClick(e)
        ' Same mark as Validate: a derived control that raises DblClick with its own signature
        ' sets IgnoreThisEvent to "DblClick" before calling this, and the mark is consumed.
        If Not VB6Utils.TakeIgnoredEvent("DblClick") Then VB6EventDispatcher.Raise(Me, "DblClick")
    End Sub

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        ' The key and mouse overrides all call the base first, so the .NET handlers run before the
        ' VB6-shaped event is raised by name.
        VB6ControlSupport.RaiseKey(Me, "KeyDown", e)
    End Sub

    Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
        MyBase.OnKeyUp(e)
        VB6ControlSupport.RaiseKey(Me, "KeyUp", e)
    End Sub

    Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        VB6ControlSupport.RaiseKeyPress(Me, e)
    End Sub

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        VB6ControlSupport.RaiseMouse(Me, "MouseDown", e)
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        VB6ControlSupport.RaiseMouse(Me, "MouseMove", e)
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        VB6ControlSupport.RaiseMouse(Me, "MouseUp", e)
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        ' The canvas paints after the base has drawn the background and run the Paint handlers, so
        ' VB6 drawing ends up on top of them.
        _canvas.Paint(e.Graphics)
    End Sub

    ''' <summary>With KeyPreview the control sees the keys of its constituent controls first, as a VB6 user control.</summary>
    <DefaultValue(False)>
    Public Property KeyPreview As Boolean

    ''' <summary>
    ''' A constituent control calls this on its parent before handling a key itself. Returning True
    ''' stops the key from reaching the constituent control.
    ''' </summary>
    Protected Overrides Function ProcessKeyPreview(ByRef m As Message) As Boolean
        If KeyPreview Then
            Const WM_KEYDOWN As Integer = &H100, WM_KEYUP As Integer = &H101, WM_CHAR As Integer = &H102
            Select Case m.Msg
                Case WM_KEYDOWN
                    ' wParam carries the virtual-key code, and the current modifiers are ORed in.
                    ' For example, Ctrl+A gives &H41, which becomes Keys.A Or Keys.Control.
                    ' OnKeyDown then raises both the .NET and the VB6 KeyDown.
                    Dim e As New KeyEventArgs(CType(m.WParam.ToInt32(), Keys) Or ModifierKeys)
                    OnKeyDown(e)
                    If e.Handled Then Return True
                Case WM_KEYUP
                    Dim e As New KeyEventArgs(CType(m.WParam.ToInt32(), Keys) Or ModifierKeys)
                    OnKeyUp(e)
                    If e.Handled Then Return True
                Case WM_CHAR
                    Dim e As New KeyPressEventArgs(ChrW(m.WParam.ToInt32()))
                    OnKeyPress(e)
                    If e.Handled Then Return True
                    ' A KeyPress handler may change KeyChar. Writing it back into wParam makes the
                    ' constituent control receive the changed character; for example, a handler
                    ' that uppercases "a" means the child gets "A".
                    m.WParam = New IntPtr(AscW(e.KeyChar))
            End Select
        End If
        Return MyBase.ProcessKeyPreview(m)
    End Function

#End Region

#Region "VB6 properties"

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Index As Short Implements IVB6Component.Index
        Get
            ' VB6Utils.GetControlIndex returns the index recorded by SetControlIndex for a
            ' control-array element, or -1 otherwise. The table holds keys weakly, so it does not
            ' keep the control alive.
            Return VB6Utils.GetControlIndex(Me)
        End Get
    End Property

    Private Property IVB6Component_Name As String Implements IVB6Component.Name
        Get
            Return Name
        End Get
        Set(value As String)
            Name = value
        End Set
    End Property

    ''' <summary>
    ''' FindForm returns the form even when the control sits inside another container, and Nothing
    ''' before the control is on a form. Container gives the direct parent instead.
    ''' </summary>
    Private ReadOnly Property IVB6Component_Parent As Object Implements IVB6Component.Parent
        Get
            Return FindForm()
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Container As Object Implements IVB6Control.Container
        Get
            Return MyBase.Parent
        End Get
        Set(value As Object)
            ' CType to Control throws InvalidCastException for any non-Control value. Nothing
            ' detaches the control from its parent.
            MyBase.Parent = CType(value, Control)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property hWnd As Integer
        Get
            ' Reading Handle creates the window if it does not exist yet.
            Return VB6Utils.GetControlHandle(Me)
        End Get
    End Property

    <DefaultValue(0), Category("Misc")>
    Public Property HelpContextID As Integer

    <DefaultValue(0), Category("Misc")>
    Public Property WhatsThisHelpID As Integer

    <DefaultValue(""), Category("Misc")>
    Public Property ToolTipText As String
        Get
            Return VB6ControlSupport.GetToolTipText(Me)
        End Get
        Set(value As String)
            VB6ControlSupport.SetToolTipText(Me, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Align As VBRUN.AlignConstants
        Get
            ' AlignGet maps the Top, Bottom, Left and Right docks to the matching VB6 values. Fill
            ' and None read as vbAlignNone, and AlignSet turns any other value into
            ' DockStyle.None.
            Return VB6Utils.AlignGet(Me)
        End Get
        Set(value As VBRUN.AlignConstants)
            VB6Utils.AlignSet(Me, value)
        End Set
    End Property

    ''' <summary>
    ''' Read only by the BorderStyle setter. Setting Appearance after BorderStyle does not change a
    ''' border that is already applied.
    ''' </summary>
    <DefaultValue(VB6AppearanceConstants.ThreeD)>
    Public Property Appearance As VB6AppearanceConstants = VB6AppearanceConstants.ThreeD

    Public Shadows Property BorderStyle As VB6BorderStyleConstants
        Get
            ' Fixed3D and FixedSingle both read back as FixedSingle, so any border other than None
            ' is reported as FixedSingle.
            Return If(MyBase.BorderStyle = Windows.Forms.BorderStyle.None, VB6BorderStyleConstants.None, VB6BorderStyleConstants.FixedSingle)
        End Get
        Set(value As VB6BorderStyleConstants)
            ' Example: with Appearance ThreeD, setting FixedSingle gives a Fixed3D border; with
            ' Appearance Flat it gives FixedSingle.
            If value = VB6BorderStyleConstants.None Then
                MyBase.BorderStyle = Windows.Forms.BorderStyle.None
            ElseIf Appearance = VB6AppearanceConstants.Flat Then
                MyBase.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
            Else
                MyBase.BorderStyle = Windows.Forms.BorderStyle.Fixed3D
            End If
        End Set
    End Property

    ''' <summary>The control's own size in twips.</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property WidthTwips As Single
        Get
            ' TwipsPerPixelX is 1440 divided by the screen's horizontal DPI, measured on every
            ' read. At 96 DPI that is 15, so 100 pixels read as 1500 twips.
            Return MyBase.Width * VB6Utils.TwipsPerPixelX
        End Get
        Set(value As Single)
            ' Math.Round rounds halves to even. At 15 twips per pixel, 1510 twips gives 100.67 and
            ' so 101 pixels, 112.5 gives 7.5 and so 8, and 97.5 gives 6.5 and so 6.
            MyBase.Width = CInt(Math.Round(value / VB6Utils.TwipsPerPixelX))
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property HeightTwips As Single
        Get
            ' Same conversion as WidthTwips, using the screen's vertical DPI.
            Return MyBase.Height * VB6Utils.TwipsPerPixelY
        End Get
        Set(value As Single)
            MyBase.Height = CInt(Math.Round(value / VB6Utils.TwipsPerPixelY))
        End Set
    End Property

    ''' <summary>Position and size in the container's scale (twips unless it sets another ScaleMode).</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Left As Single
        Get
            ' Unlike WidthTwips, these four properties use the container's scale. As the calls
            ' across the four show, the first flag is True for the horizontal axis and the second
            ' is True for a size rather than a position.
            Return VB6ControlSupport.FromPixels(Me, MyBase.Left, True, False)
        End Get
        Set(value As Single)
            MyBase.Left = VB6ControlSupport.ToPixels(Me, value, True, False)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Top As Single
        Get
            Return VB6ControlSupport.FromPixels(Me, MyBase.Top, False, False)
        End Get
        Set(value As Single)
            MyBase.Top = VB6ControlSupport.ToPixels(Me, value, False, False)
        End Set
    End Property

    ''' <summary>
    ''' Shadows Control.Width, so code typed as this class gets the container's scale. The pixel
    ''' value remains reachable through MyBase.Width.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Width As Single
        Get
            Return VB6ControlSupport.FromPixels(Me, MyBase.Width, True, True)
        End Get
        Set(value As Single)
            MyBase.Width = VB6ControlSupport.ToPixels(Me, value, True, True)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Height As Single
        Get
            Return VB6ControlSupport.FromPixels(Me, MyBase.Height, False, True)
        End Get
        Set(value As Single)
            MyBase.Height = VB6ControlSupport.ToPixels(Me, value, False, True)
        End Set
    End Property

    Public Sub SetFocus()
        ' The Boolean result of Focus is discarded, so a control that cannot take the focus raises
        ' no error.
        Focus()
    End Sub

    ''' <summary>VB6 Move: position and size in the container's scale (twips unless it sets another ScaleMode).</summary>
    Public Shadows Sub Move(left As Single, Optional top As Object = Nothing, Optional width As Object = Nothing, Optional height As Object = Nothing)
        ' Left is always applied. Each Optional argument left as Nothing keeps its current value,
        ' and any other value goes through CSng, which throws for a value that is not numeric. The
        ' four are set one after another.
        MyBase.Left = VB6ControlSupport.ToPixels(Me, left, True, False)
        If top IsNot Nothing Then MyBase.Top = VB6ControlSupport.ToPixels(Me, CSng(top), False, False)
        If width IsNot Nothing Then MyBase.Width = VB6ControlSupport.ToPixels(Me, CSng(width), True, True)
        If height IsNot Nothing Then MyBase.Height = VB6ControlSupport.ToPixels(Me, CSng(height), False, True)
    End Sub

    Public Sub ZOrder(Optional position As Integer = 0)
        ' Any position other than 0 sends the control to the back, not only 1.
        If position = 0 Then BringToFront() Else SendToBack()
    End Sub

    Private _controls6 As VB6ControlCollection

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Controls6 As VB6ControlCollection Implements IVB6ComponentContainer.Controls6
        Get
            ' Created lazily on the first read and then kept, so every caller sees the same
            ' collection for this control.
            If _controls6 Is Nothing Then _controls6 = New VB6ControlCollection(Me)
            Return _controls6
        End Get
    End Property

    Private Function EventsAreDisabled() As Boolean Implements IVB6ComponentContainer.EventsAreDisabled
        ' Container code can check this to skip event handling while the designer sets properties
        ' between BeginInit and EndInit.
        Return _objectIsInitializing
    End Function

    Private ReadOnly Property Components6 As List(Of Component) Implements IVB6ComponentContainer.Components6
        Get
            Return _components6
        End Get
    End Property

    Private ReadOnly Property ComponentsNET As IContainer Implements IVB6ComponentContainer.ComponentsNET
        Get
            ' No .NET IContainer is kept here; components are tracked only in Components6.
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property TooltipControl As ToolTip Implements IVB6ComponentContainer.TooltipControl
        Get
            Return ToolTip1
        End Get
    End Property

#End Region

#Region "VB6 graphics"

    <DefaultValue(False)>
    Public Property AutoRedraw As Boolean

    Public Property ScaleMode As VBRUN.ScaleModeConstants Implements IVB6ControlContainer.ScaleMode
        Get
            ' These scale properties set the control's own drawing coordinates. They do not affect
            ' Left, Top, Width and Height, which follow the container's scale.
            Return _canvas.ScaleMode
        End Get
        Set(value As VBRUN.ScaleModeConstants)
            _canvas.ScaleMode = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ScaleLeft As Single Implements IVB6GraphicsContainer.ScaleLeft
        Get
            Return _canvas.ScaleLeft
        End Get
        Set(value As Single)
            _canvas.ScaleLeft = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ScaleTop As Single Implements IVB6GraphicsContainer.ScaleTop
        Get
            Return _canvas.ScaleTop
        End Get
        Set(value As Single)
            _canvas.ScaleTop = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ScaleWidth As Single Implements IVB6GraphicsContainer.ScaleWidth
        Get
            Return _canvas.ScaleWidth
        End Get
        Set(value As Single)
            _canvas.ScaleWidth = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ScaleHeight As Single Implements IVB6GraphicsContainer.ScaleHeight
        Get
            Return _canvas.ScaleHeight
        End Get
        Set(value As Single)
            _canvas.ScaleHeight = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property CurrentX As Single Implements IVB6GraphicsSupport.CurrentX
        Get
            Return _canvas.CurrentX
        End Get
        Set(value As Single)
            _canvas.CurrentX = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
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
        ' Guards the call that can reach this override from the base constructor, before _canvas
        ' is assigned; later changes keep the canvas colour in step with ForeColor.
        If _canvas IsNot Nothing Then _canvas.ForeColor = ForeColor
    End Sub

    Public Sub Cls()
        ' Clears with the BackColor current at the time of the call.
        _canvas.Clear(BackColor)
    End Sub

    Public Sub Line(options As VBRUN.GraphicsOptions, x1 As Single, y1 As Single, x2 As Single, y2 As Single, Optional color As Object = Nothing) Implements IVB6GraphicsSupport.Line
        _canvas.Line(options, x1, y1, x2, y2, color)
    End Sub

    Public Sub Line(options As VBRUN.GraphicsOptions, x2 As Single, y2 As Single, Optional color As Integer = Integer.MinValue) Implements IVB6GraphicsSupport.Line
        _canvas.Line(options, x2, y2, color)
    End Sub

    ''' <summary>
    ''' The default arcEnd is 2π, so leaving arcStart and arcEnd out draws a full circle; aspect 1
    ''' makes it round.
    ''' </summary>
    Public Sub Circle(options As VBRUN.GraphicsOptions, x As Single, y As Single, radius As Single, Optional color As Object = Nothing, Optional arcStart As Double = 0, Optional arcEnd As Double = 6.283185307179586, Optional aspect As Single = 1) Implements IVB6GraphicsSupport.Circle
        _canvas.Circle(options, x, y, radius, color, arcStart, arcEnd, aspect)
    End Sub

    Public Sub PSet(options As VBRUN.GraphicsOptions, x As Single, y As Single, Optional color As Object = Nothing) Implements IVB6GraphicsSupport.PSet
        _canvas.PSet(options, x, y, color)
    End Sub

    Public Sub Print(ParamArray arguments() As Object) Implements IVB6GraphicsSupport.Print
        _canvas.Print(arguments)
    End Sub

    Public Sub PrintLine(ParamArray arguments() As Object)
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

    Public Function ToPixelsX(x As Single, Optional isSize As Boolean = False) As Integer Implements IVB6ControlContainer.ToPixelsX
        ' The canvas result is rounded half to even, as in WidthTwips, so 7.5 gives 8 and 6.5
        ' gives 6.
        Return CInt(Math.Round(_canvas.ToPixelsX(x, isSize)))
    End Function

    Public Function ToPixelsY(y As Single, Optional isSize As Boolean = False, Optional ignoreMenu As Boolean = False) As Integer Implements IVB6ControlContainer.ToPixelsY
        Return CInt(Math.Round(_canvas.ToPixelsY(y, isSize)))
    End Function

    Public Function FromPixelsX(x As Integer, Optional isSize As Boolean = False) As Single Implements IVB6ControlContainer.FromPixelsX
        Return _canvas.FromPixelsX(x, isSize)
    End Function

    Public Function FromPixelsY(y As Integer, Optional isSize As Boolean = False, Optional ignoreMenu As Boolean = False) As Single Implements IVB6ControlContainer.FromPixelsY
        Return _canvas.FromPixelsY(y, isSize)
    End Function

    Public Function AllocateGraphics(Optional defaultGraphics As Graphics = Nothing) As Graphics Implements IVB6ControlContainer.AllocateGraphics
        Return _canvas.AllocateGraphics()
    End Function

    Public Sub ReleaseGraphics(gr As Graphics) Implements IVB6ControlContainer.ReleaseGraphics
        ' The Graphics passed in is disposed, and the control is then invalidated, so OnPaint runs
        ' _canvas.Paint afterwards and shows what was drawn.
        gr.Dispose()
        Invalidate()
    End Sub

    Private Sub IVB6ControlContainer_Invalidate() Implements IVB6ControlContainer.Invalidate
        Invalidate()
    End Sub

#End Region

    ''' <summary>
    ''' Both conversions are Widening, so a VB6Variant and a VB6UserControl can be assigned to each
    ''' other without CType.
    ''' </summary>
    Public Shared Widening Operator CType(obj As VB6UserControl) As VB6Variant
        Return VB6Variant.ConvertFromType(obj)
    End Operator

    Public Shared Widening Operator CType(var As VB6Variant) As VB6UserControl
        Return VB6Variant.ConvertToType(Of VB6UserControl)(var)
    End Operator

End Class

''' <summary>VB6's Ambient object of a user control: what its container offers it.</summary>
Public Class VB6AmbientProperties

    ''' <summary>
    ''' Only this reference is kept, so every property reads the control's current Name, Site and
    ''' Parent.
    ''' </summary>
    Private ReadOnly _control As Control

    Friend Sub New(control As Control)
        _control = control
    End Sub

    ''' <summary>True at run time, False in a designer.</summary>
    Public ReadOnly Property UserMode As Boolean
        Get
            ' This is False when LicenseManager reports design time or when the control's site is
            ' in DesignMode. A control without a site counts as run time unless LicenseManager
            ' says otherwise.
            Return Not VB6Utils.IsDesignMode AndAlso (_control.Site Is Nothing OrElse Not _control.Site.DesignMode)
        End Get
    End Property

    Public ReadOnly Property DisplayName As String
        Get
            Return _control.Name
        End Get
    End Property

    Public ReadOnly Property BackColor As Color
        Get
            ' SystemColors.Control is returned while the control has no parent yet, as during
            ' set-up before it is added to a container. ForeColor and Font fall back the same way.
            Return If(_control.Parent IsNot Nothing, _control.Parent.BackColor, SystemColors.Control)
        End Get
    End Property

    Public ReadOnly Property ForeColor As Color
        Get
            Return If(_control.Parent IsNot Nothing, _control.Parent.ForeColor, SystemColors.ControlText)
        End Get
    End Property

    Public ReadOnly Property Font As Font
        Get
            Return If(_control.Parent IsNot Nothing, _control.Parent.Font, Control.DefaultFont)
        End Get
    End Property

End Class
