' The VB6 intrinsic controls over Windows Forms: VB6 names of their properties (Caption, Value, ListIndex ...),
' VB6-shaped key and mouse events, Index within a control array, position and size in the container's scale.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports VBLibrary.Events


''' <summary>
''' Label with the VB6 Label's Caption, BackStyle, BorderStyle and Alignment laid over the .NET
''' members, a Change event, VB6 mouse, double-click and drag events, and position and size in the
''' container's scale; it raises no key or Validate events.
''' </summary>
Public Class VB6Label
    Inherits Label
    Implements IVB6Control

    Public Sub New()
        MyBase.New()
        ' AutoSize off keeps the Width and Height the form gives the label instead of fitting it
        ' to its caption.
        AutoSize = False
    End Sub

    ''' <summary>
    ''' Caption is Text under its VB6 name; setting it goes through OnTextChanged and so raises
    ''' Change.
    ''' </summary>
    Public Property Caption As String
        Get
            Return Text
        End Get
        Set(value As String)
            Text = value
        End Set
    End Property

    ''' <summary>
    ''' _backStyle starts Opaque; _opaqueColor holds the BackColor to put back when the label turns
    ''' opaque again, SystemColors.Control until a first switch to Transparent saves another.
    ''' </summary>
    Private _backStyle As VB6BackStyleConstants = VB6BackStyleConstants.Opaque
    Private _opaqueColor As Color = SystemColors.Control

    ''' <summary>Transparent shows the container through the label.</summary>
    <DefaultValue(VB6BackStyleConstants.Opaque)>
    Public Property BackStyle As VB6BackStyleConstants
        Get
            Return _backStyle
        End Get
        Set(value As VB6BackStyleConstants)
            ' Returning on an unchanged value matters: a second Transparent would otherwise save
            ' Color.Transparent over the colour kept by the first.
            If value = _backStyle Then Return
            If value = VB6BackStyleConstants.Transparent Then
                ' The colour is saved before BackColor becomes Color.Transparent; a BackColor set
                ' while the label is transparent is replaced by this saved colour when Opaque
                ' comes back.
                _opaqueColor = BackColor
                _backStyle = value
                BackColor = Color.Transparent
            Else
                _backStyle = value
                BackColor = _opaqueColor
            End If
        End Set
    End Property

    Public Shadows Property BorderStyle As VB6BorderStyleConstants
        Get
            ' Only None reads as None; FixedSingle and Fixed3D both read as FixedSingle.
            Return If(MyBase.BorderStyle = Windows.Forms.BorderStyle.None, VB6BorderStyleConstants.None, VB6BorderStyleConstants.FixedSingle)
        End Get
        Set(value As VB6BorderStyleConstants)
            ' Any value other than None gives a single-line border.
            MyBase.BorderStyle = If(value = VB6BorderStyleConstants.None, Windows.Forms.BorderStyle.None, Windows.Forms.BorderStyle.FixedSingle)
        End Set
    End Property

    Public Property Alignment As VBRUN.AlignmentConstants
        Get
            ' Only the column of TextAlign counts: TopCenter, MiddleCenter and BottomCenter all
            ' read vbCenter.
            Return VB6ControlSupport.AlignmentOf(TextAlign)
        End Get
        Set(value As VBRUN.AlignmentConstants)
            ' The row of the current TextAlign is kept, so a MiddleLeft label set to vbCenter
            ' becomes MiddleCenter, not TopCenter.
            TextAlign = VB6ControlSupport.TextAlignOf(value, TextAlign)
        End Set
    End Property

    Public Event Change As VB6EventHandler

    ''' <summary>
    ''' Change comes after the base TextChanged handlers, for every Text change, whether through
    ''' Caption or Text.
    ''' </summary>
    Protected Overrides Sub OnTextChanged(e As EventArgs)
        MyBase.OnTextChanged(e)
        RaiseEvent Change()
    End Sub

#Region "VB6 control members"

    ''' <summary>
    ''' Position of the label in its control array, as VB6Utils.GetControlIndex reports it; it
    ''' cannot be set here.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Index As Short Implements IVB6Component.Index
        Get
            Return VB6Utils.GetControlIndex(Me)
        End Get
    End Property

    ''' <summary>
    ''' IVB6Component.Name is implemented privately over Control.Name, so both always hold the same
    ''' value.
    ''' </summary>
    Private Property IVB6Component_Name As String Implements IVB6Component.Name
        Get
            Return Name
        End Get
        Set(value As String)
            Name = value
        End Set
    End Property

    Private ReadOnly Property IVB6Component_Parent As Object Implements IVB6Component.Parent
        Get
            ' The VB6 Parent is the form, found through any depth of containers; it is Nothing
            ' while the label is on no form.
            Return FindForm()
        End Get
    End Property

    ''' <summary>
    ''' Container, unlike Parent, is the immediate .NET parent: a frame, a panel or the form itself.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Container As Object Implements IVB6Control.Container
        Get
            Return MyBase.Parent
        End Get
        Set(value As Object)
            ' A value that is no Control makes CType throw InvalidCastException; Nothing takes the
            ' label off its container.
            MyBase.Parent = CType(value, Control)
        End Set
    End Property

    ''' <summary>
    ''' The window handle as VB6Utils.GetControlHandle returns it, as an Integer.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property hWnd As Integer
        Get
            Return VB6Utils.GetControlHandle(Me)
        End Get
    End Property

    ''' <summary>
    ''' Kept in VB6ControlSupport's weak table, so it can be set before the label is on a form;
    ''' reading it gives "" when nothing was set.
    ''' </summary>
    <DefaultValue(""), Category("Misc")>
    Public Property ToolTipText As String
        Get
            Return VB6ControlSupport.GetToolTipText(Me)
        End Get
        Set(value As String)
            VB6ControlSupport.SetToolTipText(Me, value)
        End Set
    End Property

    <DefaultValue(0), Category("Misc")>
    Public Property HelpContextID As Integer

    <DefaultValue(VB6AppearanceConstants.ThreeD), Category("Appearance")>
    Public Property Appearance As VB6AppearanceConstants = VB6AppearanceConstants.ThreeD

    ''' <summary>
    ''' Each Font setter here builds a replacement Font through a VB6Support helper and assigns it,
    ''' since a System.Drawing.Font cannot be changed in place.
    ''' </summary>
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
            ' SizeInPoints gives points even for a font whose Unit is pixels.
            Return Font.SizeInPoints
        End Get
        Set(value As Single)
            Font = VB6Support.FontChangeSize6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontBold As Boolean
        Get
            Return Font.Bold
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeBold6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontItalic As Boolean
        Get
            Return Font.Italic
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeItalic6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontUnderline As Boolean
        Get
            Return Font.Underline
        End Get
        Set(value As Boolean)
            ' Underline and strikethrough share VB6Support.FontChangeStyle6, told which FontStyle
            ' bit to set or clear.
            Font = VB6Support.FontChangeStyle6(Font, FontStyle.Underline, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontStrikethru As Boolean
        Get
            Return Font.Strikeout
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeStyle6(Font, FontStyle.Strikeout, value)
        End Set
    End Property

    Public Sub SetFocus()
        ' A label cannot take the focus, so Focus leaves the focus where it is.
        Focus()
    End Sub

    Public Sub ZOrder(Optional position As Integer = 0)
        ' Position 0 brings the label to the front of its container; any other number sends it to
        ' the back.
        If position = 0 Then BringToFront() Else SendToBack()
    End Sub

    ''' <summary>Position and size in the container's scale (twips unless it sets another ScaleMode).</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Left As Single
        Get
            ' isSize False marks Left and Top as positions; Width and Height pass True, and
            ' FromPixels hands the flag to the container's conversion.
            Return VB6ControlSupport.FromPixels(Me, MyBase.Left, True, False)
        End Get
        Set(value As Single)
            ' These properties are Shadows, so code holding the label as a plain Control still
            ' reads and writes pixels.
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

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Width As Single
        Get
            ' With no scaled container and 15 twips per pixel, a label 120 pixels wide reads Width
            ' 1800.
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

    Public Sub Move(left As Single, Optional top As Object = Nothing, Optional width As Object = Nothing, Optional height As Object = Nothing)
        ' Left is always set; Top, Width and Height only when passed, each through CSng, so a
        ' numeric string is accepted and a non-numeric one throws InvalidCastException; each step
        ' assigns its pixels on its own, in this order.
        Me.Left = left
        If top IsNot Nothing Then Me.Top = CSng(top)
        If width IsNot Nothing Then Me.Width = CSng(width)
        If height IsNot Nothing Then Me.Height = CSng(height)
    End Sub

    ''' <summary>
    ''' Shadows events with VB6 signatures; RaiseMouse sends them through VB6MouseEventDispatcher by
    ''' event name rather than RaiseEvent.
    ''' </summary>
    Public Shadows Event MouseDown As VB6MouseEventHandler
    Public Shadows Event MouseMove As VB6MouseEventHandler
    Public Shadows Event MouseUp As VB6MouseEventHandler

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        ' The base call comes first, so .NET MouseDown subscribers run before the VB6 handler.
        MyBase.OnMouseDown(e)
        VB6ControlSupport.RaiseMouse(Me, "MouseDown", e)
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' The VB6 Button of MouseMove is the set of buttons held at that moment.
        VB6ControlSupport.RaiseMouse(Me, "MouseMove", e)
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        VB6ControlSupport.RaiseMouse(Me, "MouseUp", e)
    End Sub


    Public Event DblClick As VB6EventHandler

    Protected Overrides Sub OnDoubleClick(e As EventArgs)
        MyBase.OnDoubleClick(e)
        ' A DblClick for which VB6Utils.TakeIgnoredEvent answers True is dropped; the .NET
        ' DoubleClick has already run.
        If Not VB6Utils.TakeIgnoredEvent("DblClick") Then VB6EventDispatcher.Raise(Me, "DblClick")
    End Sub

    ''' <summary>
    ''' These reach handlers only for drags started by a VB6 control's Drag; other drags raise
    ''' neither.
    ''' </summary>
    Public Shadows Event DragDrop As VB6DragDropEventHandler
    Public Shadows Event DragOver As VB6DragOverEventHandler

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DragIcon As Image

    <DefaultValue(VBRUN.DragModeConstants.vbManual)>
    Public Property DragMode As VBRUN.DragModeConstants

    ''' <summary>VB6 Drag: vbBeginDrag starts dragging the control, which is the Source of the DragDrop where it is dropped.</summary>
    Public Sub Drag(Optional action As Integer = 1)
        ' The action, 1 unless given, goes on unchanged; VB6ControlSupport.Drag starts a drag only
        ' for vbBeginDrag and returns at once for any other value.
        VB6ControlSupport.Drag(Me, action)
    End Sub

    Protected Overrides Sub OnDragDrop(e As DragEventArgs)
        MyBase.OnDragDrop(e)
        ' The VB6 DragDrop names the dragged control as Source and gives the drop point in the
        ' scale of the label's container.
        VB6ControlSupport.RaiseDragDrop(Me, e)
    End Sub

    Protected Overrides Sub OnDragOver(e As DragEventArgs)
        MyBase.OnDragOver(e)
        ' A VB6 drag over the label gets the Move effect and a DragOver with State 2; other drags
        ' keep what the base handler set.
        VB6ControlSupport.RaiseDragOver(Me, e)
    End Sub

    ''' <summary>
    ''' Widening conversions let the label go into a VB6Variant and come back out, both through
    ''' VB6Variant's conversion helpers.
    ''' </summary>
    Public Shared Widening Operator CType(obj As VB6Label) As VB6Variant
        Return VB6Variant.ConvertFromType(obj)
    End Operator

    Public Shared Widening Operator CType(var As VB6Variant) As VB6Label
        Return VB6Variant.ConvertToType(Of VB6Label)(var)
    End Operator

#End Region

End Class

''' <summary>
''' TextBox with the VB6 TextBox's Locked, Alignment, SelStart, SelLength and SelText, a Change
''' event, VB6 key, mouse, double-click, Validate and drag events, and position and size in the
''' container's scale.
''' </summary>
Public Class VB6TextBox
    Inherits TextBox
    Implements IVB6Control

    Public Event Change As VB6EventHandler

    ''' <summary>
    ''' Change follows each TextChanged, whether the user typed or code set Text or SelText.
    ''' </summary>
    Protected Overrides Sub OnTextChanged(e As EventArgs)
        MyBase.OnTextChanged(e)
        RaiseEvent Change()
    End Sub

    <DefaultValue(False)>
    Public Property Locked As Boolean
        Get
            Return [ReadOnly]
        End Get
        Set(value As Boolean)
            ' A TextBox set ReadOnly turns grey when its BackColor was never set; reading
            ' BackColor first and writing it back pins the current colour, so locking leaves the
            ' look as it was.
            Dim back As Color = BackColor
            [ReadOnly] = value
            BackColor = back
        End Set
    End Property

    Public Property Alignment As VBRUN.AlignmentConstants
        Get
            ' Right and Center map to their VB6 names; Left, and anything else, reads as
            ' vbLeftJustify.
            Select Case TextAlign
                Case HorizontalAlignment.Right : Return VBRUN.AlignmentConstants.vbRightJustify
                Case HorizontalAlignment.Center : Return VBRUN.AlignmentConstants.vbCenter
                Case Else : Return VBRUN.AlignmentConstants.vbLeftJustify
            End Select
        End Get
        Set(value As VBRUN.AlignmentConstants)
            ' Any value other than vbRightJustify or vbCenter left-aligns the text.
            Select Case value
                Case VBRUN.AlignmentConstants.vbRightJustify : TextAlign = HorizontalAlignment.Right
                Case VBRUN.AlignmentConstants.vbCenter : TextAlign = HorizontalAlignment.Center
                Case Else : TextAlign = HorizontalAlignment.Left
            End Select
        End Set
    End Property

    ''' <summary>
    ''' SelStart, SelLength and SelText pass straight to the .NET selection members, so SelStart
    ''' counts characters from 0.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelStart As Integer
        Get
            Return SelectionStart
        End Get
        Set(value As Integer)
            SelectionStart = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelLength As Integer
        Get
            Return SelectionLength
        End Get
        Set(value As Integer)
            SelectionLength = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelText As String
        Get
            Return SelectedText
        End Get
        Set(value As String)
            ' Setting SelText replaces the selection with the new text and raises Change through
            ' TextChanged.
            SelectedText = value
        End Set
    End Property

#Region "VB6 control members"

    ''' <summary>
    ''' Array index from VB6Utils.GetControlIndex; read-only here.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Index As Short Implements IVB6Component.Index
        Get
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

    Private ReadOnly Property IVB6Component_Parent As Object Implements IVB6Component.Parent
        Get
            ' The form holding the box, however deep in frames; Nothing while it is on no form.
            Return FindForm()
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Container As Object Implements IVB6Control.Container
        Get
            Return MyBase.Parent
        End Get
        Set(value As Object)
            ' Only a Control can be assigned; anything else makes CType throw
            ' InvalidCastException.
            MyBase.Parent = CType(value, Control)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property hWnd As Integer
        Get
            Return VB6Utils.GetControlHandle(Me)
        End Get
    End Property

    ''' <summary>
    ''' When the box is already on a VB6 form its ToolTip shows the text at once; otherwise
    ''' ApplyToolTips can hand it over later.
    ''' </summary>
    <DefaultValue(""), Category("Misc")>
    Public Property ToolTipText As String
        Get
            Return VB6ControlSupport.GetToolTipText(Me)
        End Get
        Set(value As String)
            VB6ControlSupport.SetToolTipText(Me, value)
        End Set
    End Property

    <DefaultValue(0), Category("Misc")>
    Public Property HelpContextID As Integer

    <DefaultValue(VB6AppearanceConstants.ThreeD), Category("Appearance")>
    Public Property Appearance As VB6AppearanceConstants = VB6AppearanceConstants.ThreeD

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontName As String
        Get
            Return Font.Name
        End Get
        Set(value As String)
            ' FontChangeName6 gets the current font and the new name and returns the Font to
            ' assign; the other Font setters follow the same pattern with their own helper.
            Font = VB6Support.FontChangeName6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontSize As Single
        Get
            ' Points, whatever Unit the Font was made with.
            Return Font.SizeInPoints
        End Get
        Set(value As Single)
            Font = VB6Support.FontChangeSize6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontBold As Boolean
        Get
            Return Font.Bold
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeBold6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontItalic As Boolean
        Get
            Return Font.Italic
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeItalic6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontUnderline As Boolean
        Get
            Return Font.Underline
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeStyle6(Font, FontStyle.Underline, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontStrikethru As Boolean
        Get
            Return Font.Strikeout
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeStyle6(Font, FontStyle.Strikeout, value)
        End Set
    End Property

    Public Sub SetFocus()
        ' Focus does nothing when the box cannot take the focus, for example while it is hidden or
        ' disabled.
        Focus()
    End Sub

    Public Sub ZOrder(Optional position As Integer = 0)
        ' Any non-zero position sends the box behind its siblings; 0 brings it in front.
        If position = 0 Then BringToFront() Else SendToBack()
    End Sub

    ''' <summary>Position and size in the container's scale (twips unless it sets another ScaleMode).</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Left As Single
        Get
            ' FromPixels asks the parent, when it is an IVB6ControlContainer, to convert;
            ' otherwise the value is pixels times the twips per pixel.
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

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Width As Single
        Get
            Return VB6ControlSupport.FromPixels(Me, MyBase.Width, True, True)
        End Get
        Set(value As Single)
            ' ToPixels rounds to whole pixels, so a width can read back slightly different: at 15
            ' twips per pixel, 1000 becomes 67 pixels and reads back as 1005.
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

    Public Sub Move(left As Single, Optional top As Object = Nothing, Optional width As Object = Nothing, Optional height As Object = Nothing)
        ' Omitted arguments stay Nothing and leave that dimension as it is; Left always changes.
        Me.Left = left
        If top IsNot Nothing Then Me.Top = CSng(top)
        If width IsNot Nothing Then Me.Width = CSng(width)
        If height IsNot Nothing Then Me.Height = CSng(height)
    End Sub

    ''' <summary>
    ''' VB6 key events; RaiseKey and RaiseKeyPress send them through the key dispatchers by name.
    ''' </summary>
    Public Shadows Event KeyDown As VB6KeyEventHandler
    Public Shadows Event KeyPress As VB6KeyPressEventHandler
    Public Shadows Event KeyUp As VB6KeyEventHandler

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        ' The base runs first; RaiseKey then marks the key handled, and stops its KeyPress, when
        ' KeyCode is 0 after the VB6 dispatch.
        MyBase.OnKeyDown(e)
        VB6ControlSupport.RaiseKey(Me, "KeyDown", e)
    End Sub

    Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
        MyBase.OnKeyUp(e)
        VB6ControlSupport.RaiseKey(Me, "KeyUp", e)
    End Sub

    Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        ' RaiseKeyPress runs before the box inserts the character, so a KeyAscii left at 0 keeps
        ' it out and a changed one inserts the new character instead.
        VB6ControlSupport.RaiseKeyPress(Me, e)
    End Sub

    Public Shadows Event MouseDown As VB6MouseEventHandler
    Public Shadows Event MouseMove As VB6MouseEventHandler
    Public Shadows Event MouseUp As VB6MouseEventHandler

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        VB6ControlSupport.RaiseMouse(Me, "MouseDown", e)
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' MouseMove passes the buttons held at that moment as Button, and X and Y in the scale of
        ' the box's container.
        VB6ControlSupport.RaiseMouse(Me, "MouseMove", e)
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        VB6ControlSupport.RaiseMouse(Me, "MouseUp", e)
    End Sub


    Public Event DblClick As VB6EventHandler

    Protected Overrides Sub OnDoubleClick(e As EventArgs)
        MyBase.OnDoubleClick(e)
        ' VB6Utils.TakeIgnoredEvent can swallow one DblClick; otherwise it goes out through
        ' VB6EventDispatcher.
        If Not VB6Utils.TakeIgnoredEvent("DblClick") Then VB6EventDispatcher.Raise(Me, "DblClick")
    End Sub

    Public Event Validate As VB6CancelEventHandler

    Protected Overrides Sub OnValidating(e As CancelEventArgs)
        MyBase.OnValidating(e)
        ' The same CancelEventArgs goes to VB6Utils.DispatchValidate, so an e.Cancel left True
        ' keeps the focus in the box, as with .NET Validating.
        If Not VB6Utils.TakeIgnoredEvent("Validate") Then VB6Utils.DispatchValidate(Me, e)
    End Sub

    Public Shadows Event DragDrop As VB6DragDropEventHandler
    Public Shadows Event DragOver As VB6DragOverEventHandler

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DragIcon As Image

    <DefaultValue(VBRUN.DragModeConstants.vbManual)>
    Public Property DragMode As VBRUN.DragModeConstants

    ''' <summary>VB6 Drag: vbBeginDrag starts dragging the control, which is the Source of the DragDrop where it is dropped.</summary>
    Public Sub Drag(Optional action As Integer = 1)
        ' Starts a VB6 drag of the box for vbBeginDrag; any other action returns without effect.
        VB6ControlSupport.Drag(Me, action)
    End Sub

    Protected Overrides Sub OnDragDrop(e As DragEventArgs)
        MyBase.OnDragDrop(e)
        ' A drop carrying a VB6-dragged control raises DragDrop with that control as Source.
        VB6ControlSupport.RaiseDragDrop(Me, e)
    End Sub

    Protected Overrides Sub OnDragOver(e As DragEventArgs)
        MyBase.OnDragOver(e)
        ' Only VB6 drags raise DragOver here and get the Move effect.
        VB6ControlSupport.RaiseDragOver(Me, e)
    End Sub

    ''' <summary>
    ''' Conversion of the box to a VB6Variant; the reverse goes through ConvertToType.
    ''' </summary>
    Public Shared Widening Operator CType(obj As VB6TextBox) As VB6Variant
        Return VB6Variant.ConvertFromType(obj)
    End Operator

    Public Shared Widening Operator CType(var As VB6Variant) As VB6TextBox
        Return VB6Variant.ConvertToType(Of VB6TextBox)(var)
    End Operator

#End Region

End Class

''' <summary>
''' CheckBox with the VB6 CheckBox's Caption, three-state Value, Style, Alignment and Picture, a
''' Click raised on each change of check state, and the common VB6 key, mouse, double-click,
''' Validate and drag events and geometry.
''' </summary>
Public Class VB6CheckBox
    Inherits CheckBox
    Implements IVB6Control

    Public Property Caption As String
        Get
            ' Caption reads and writes Text.
            Return Text
        End Get
        Set(value As String)
            Text = value
        End Set
    End Property

    ''' <summary>vbUnchecked, vbChecked or vbGrayed.</summary>
    <DefaultValue(VBRUN.CheckBoxConstants.vbUnchecked)>
    Public Property Value As VBRUN.CheckBoxConstants
        Get
            ' Checked, Indeterminate and Unchecked map to vbChecked, vbGrayed and vbUnchecked.
            Select Case CheckState
                Case CheckState.Checked : Return VBRUN.CheckBoxConstants.vbChecked
                Case CheckState.Indeterminate : Return VBRUN.CheckBoxConstants.vbGrayed
                Case Else : Return VBRUN.CheckBoxConstants.vbUnchecked
            End Select
        End Get
        Set(value As VBRUN.CheckBoxConstants)
            ' Any value other than vbChecked or vbGrayed unchecks the box; vbGrayed sets
            ' Indeterminate directly through CheckState.
            Select Case value
                Case VBRUN.CheckBoxConstants.vbChecked : CheckState = CheckState.Checked
                Case VBRUN.CheckBoxConstants.vbGrayed : CheckState = CheckState.Indeterminate
                Case Else : CheckState = CheckState.Unchecked
            End Select
        End Set
    End Property

    ''' <summary>As in VB6, Click runs whenever the value changes, by the user or by the program.</summary>
    Public Shadows Event Click As VB6EventHandler

    ''' <summary>
    ''' Click follows every CheckStateChanged, so a user's click and an assignment to Value both
    ''' raise it, while assigning the state the box already has raises none.
    ''' </summary>
    Protected Overrides Sub OnCheckStateChanged(e As EventArgs)
        MyBase.OnCheckStateChanged(e)
        OnClickEvent()
    End Sub

    Protected Overridable Sub OnClickEvent()
        ' Sent through VB6EventDispatcher by name, without the VB6Utils.TakeIgnoredEvent check
        ' that DblClick makes; Overridable so a derived control can raise it its own way.
        VB6EventDispatcher.Raise(Me, "Click")
    End Sub

    Public Property Picture As Image
        Get
            Return Image
        End Get
        Set(value As Image)
            ' Picture is the base Image; SetControlImage runs after each assignment.
            Image = value
            SetControlImage()
        End Set
    End Property

    ''' <summary>
    ''' Empty here: a hook for derived controls after each Picture assignment.
    ''' </summary>
    Protected Overridable Sub SetControlImage()
    End Sub

    <DefaultValue(VBRUN.ButtonConstants.vbButtonStandard)>
    Public Property Style As VBRUN.ButtonConstants
        Get
            ' Graphical style is the Appearance value Button, which draws the check box as a push
            ' button; Normal is the standard look.
            Return If(Appearance = Windows.Forms.Appearance.Button, VBRUN.ButtonConstants.vbButtonGraphical, VBRUN.ButtonConstants.vbButtonStandard)
        End Get
        Set(value As VBRUN.ButtonConstants)
            Appearance = If(value = VBRUN.ButtonConstants.vbButtonGraphical, Windows.Forms.Appearance.Button, Windows.Forms.Appearance.Normal)
        End Set
    End Property

    ''' <summary>vbLeftJustify puts the box left of the caption, vbRightJustify right of it.</summary>
    Public Property Alignment As VBRUN.AlignmentConstants
        Get
            ' Only MiddleRight reads as vbRightJustify; TopRight or BottomRight read as
            ' vbLeftJustify.
            Return If(CheckAlign = ContentAlignment.MiddleRight, VBRUN.AlignmentConstants.vbRightJustify, VBRUN.AlignmentConstants.vbLeftJustify)
        End Get
        Set(value As VBRUN.AlignmentConstants)
            ' The box is always placed in the middle row; any value but vbRightJustify puts it on
            ' the left.
            CheckAlign = If(value = VBRUN.AlignmentConstants.vbRightJustify, ContentAlignment.MiddleRight, ContentAlignment.MiddleLeft)
        End Set
    End Property

    Public Property MaskColor As Color = Color.Silver
    Public Property UseMaskColor As Boolean

#Region "VB6 control members"

    ''' <summary>
    ''' Array index from VB6Utils.GetControlIndex.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Index As Short Implements IVB6Component.Index
        Get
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

    Private ReadOnly Property IVB6Component_Parent As Object Implements IVB6Component.Parent
        Get
            ' Parent is the form, through any depth of frames; Nothing before the box is on a
            ' form.
            Return FindForm()
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Container As Object Implements IVB6Control.Container
        Get
            Return MyBase.Parent
        End Get
        Set(value As Object)
            ' Assigning another container moves the box there; a value that is no Control throws
            ' InvalidCastException.
            MyBase.Parent = CType(value, Control)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property hWnd As Integer
        Get
            Return VB6Utils.GetControlHandle(Me)
        End Get
    End Property

    ''' <summary>
    ''' The text is kept in VB6ControlSupport's weak table and shown through the form's ToolTip when
    ''' there is one.
    ''' </summary>
    <DefaultValue(""), Category("Misc")>
    Public Property ToolTipText As String
        Get
            Return VB6ControlSupport.GetToolTipText(Me)
        End Get
        Set(value As String)
            VB6ControlSupport.SetToolTipText(Me, value)
        End Set
    End Property

    <DefaultValue(0), Category("Misc")>
    Public Property HelpContextID As Integer

    <DefaultValue(VB6AppearanceConstants.ThreeD), Category("Appearance")>
    Public Property Appearance As VB6AppearanceConstants = VB6AppearanceConstants.ThreeD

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
            ' Font size in points, read from SizeInPoints.
            Return Font.SizeInPoints
        End Get
        Set(value As Single)
            Font = VB6Support.FontChangeSize6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontBold As Boolean
        Get
            Return Font.Bold
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeBold6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontItalic As Boolean
        Get
            Return Font.Italic
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeItalic6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontUnderline As Boolean
        Get
            Return Font.Underline
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeStyle6(Font, FontStyle.Underline, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontStrikethru As Boolean
        Get
            Return Font.Strikeout
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeStyle6(Font, FontStyle.Strikeout, value)
        End Set
    End Property

    Public Sub SetFocus()
        ' SetFocus is Focus under its VB6 name.
        Focus()
    End Sub

    Public Sub ZOrder(Optional position As Integer = 0)
        ' 0 in front, anything else behind.
        If position = 0 Then BringToFront() Else SendToBack()
    End Sub

    ''' <summary>Position and size in the container's scale (twips unless it sets another ScaleMode).</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Left As Single
        Get
            ' Left and Top are positions (isSize False) in the container's scale.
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

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Width As Single
        Get
            Return VB6ControlSupport.FromPixels(Me, MyBase.Width, True, True)
        End Get
        Set(value As Single)
            ' Width is a size (isSize True), rounded to whole pixels on the way in.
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

    Public Sub Move(left As Single, Optional top As Object = Nothing, Optional width As Object = Nothing, Optional height As Object = Nothing)
        ' Left is set first and always; each optional argument is converted with CSng only when
        ' given.
        Me.Left = left
        If top IsNot Nothing Then Me.Top = CSng(top)
        If width IsNot Nothing Then Me.Width = CSng(width)
        If height IsNot Nothing Then Me.Height = CSng(height)
    End Sub

    ''' <summary>
    ''' Key events raised through VB6ControlSupport with KeyCode, Shift and KeyAscii.
    ''' </summary>
    Public Shadows Event KeyDown As VB6KeyEventHandler
    Public Shadows Event KeyPress As VB6KeyPressEventHandler
    Public Shadows Event KeyUp As VB6KeyEventHandler

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        ' The base KeyDown runs first; a KeyCode of 0 after the VB6 dispatch marks the key
        ' handled, so the space bar, for example, does not then toggle the box.
        VB6ControlSupport.RaiseKey(Me, "KeyDown", e)
    End Sub

    Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
        MyBase.OnKeyUp(e)
        VB6ControlSupport.RaiseKey(Me, "KeyUp", e)
    End Sub

    Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        ' A KeyAscii of 0 after the dispatch drops the character; a changed one replaces it.
        VB6ControlSupport.RaiseKeyPress(Me, e)
    End Sub

    Public Shadows Event MouseDown As VB6MouseEventHandler
    Public Shadows Event MouseMove As VB6MouseEventHandler
    Public Shadows Event MouseUp As VB6MouseEventHandler

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        VB6ControlSupport.RaiseMouse(Me, "MouseDown", e)
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' X and Y are in the container's scale, measured from the box's own corner.
        VB6ControlSupport.RaiseMouse(Me, "MouseMove", e)
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        VB6ControlSupport.RaiseMouse(Me, "MouseUp", e)
    End Sub


    Public Event DblClick As VB6EventHandler

    Protected Overrides Sub OnDoubleClick(e As EventArgs)
        MyBase.OnDoubleClick(e)
        ' The base DoubleClick runs first; the VB6 DblClick follows unless
        ' VB6Utils.TakeIgnoredEvent takes it.
        If Not VB6Utils.TakeIgnoredEvent("DblClick") Then VB6EventDispatcher.Raise(Me, "DblClick")
    End Sub

    Public Event Validate As VB6CancelEventHandler

    Protected Overrides Sub OnValidating(e As CancelEventArgs)
        MyBase.OnValidating(e)
        ' The base Validating handlers run first; DispatchValidate then gets the same e to cancel
        ' on.
        If Not VB6Utils.TakeIgnoredEvent("Validate") Then VB6Utils.DispatchValidate(Me, e)
    End Sub

    Public Shadows Event DragDrop As VB6DragDropEventHandler
    Public Shadows Event DragOver As VB6DragOverEventHandler

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DragIcon As Image

    <DefaultValue(VBRUN.DragModeConstants.vbManual)>
    Public Property DragMode As VBRUN.DragModeConstants

    ''' <summary>VB6 Drag: vbBeginDrag starts dragging the control, which is the Source of the DragDrop where it is dropped.</summary>
    Public Sub Drag(Optional action As Integer = 1)
        ' Only vbBeginDrag starts a drag of the box.
        VB6ControlSupport.Drag(Me, action)
    End Sub

    Protected Overrides Sub OnDragDrop(e As DragEventArgs)
        MyBase.OnDragDrop(e)
        ' The VB6 DragDrop carries the dragged control as Source.
        VB6ControlSupport.RaiseDragDrop(Me, e)
    End Sub

    Protected Overrides Sub OnDragOver(e As DragEventArgs)
        MyBase.OnDragOver(e)
        ' A VB6 drag over the box shows the Move effect.
        VB6ControlSupport.RaiseDragOver(Me, e)
    End Sub

    Public Shared Widening Operator CType(obj As VB6CheckBox) As VB6Variant
        Return VB6Variant.ConvertFromType(obj)
    End Operator

    ''' <summary>
    ''' Reads a VB6CheckBox back out of a VB6Variant through ConvertToType.
    ''' </summary>
    Public Shared Widening Operator CType(var As VB6Variant) As VB6CheckBox
        Return VB6Variant.ConvertToType(Of VB6CheckBox)(var)
    End Operator

#End Region

End Class

''' <summary>
''' RadioButton with the VB6 OptionButton's Caption, Boolean Value, Style, Alignment and Picture, a
''' Click raised when it becomes selected, and the common VB6 key, mouse, double-click, Validate and
''' drag events and geometry; buttons that share a container form one group.
''' </summary>
Public Class VB6OptionButton
    Inherits RadioButton
    Implements IVB6Control

    Public Property Caption As String
        Get
            ' Caption reads and writes Text.
            Return Text
        End Get
        Set(value As String)
            Text = value
        End Set
    End Property

    <DefaultValue(False)>
    Public Property Value As Boolean
        Get
            ' Value is Checked; setting it True clears the other buttons of the same container,
            ' whose CheckedChanged then raises no Click since they are no longer checked.
            Return Checked
        End Get
        Set(value As Boolean)
            Checked = value
        End Set
    End Property

    ''' <summary>
    ''' As in VB6, Click runs when the button becomes selected, by the user or by the program; not for the value that
    ''' the designer gives it (before it is on a form, or while its form is initializing).
    ''' </summary>
    Public Shadows Event Click As VB6EventHandler

    Protected Overrides Sub OnCheckedChanged(e As EventArgs)
        MyBase.OnCheckedChanged(e)
        ' FindForm gives Nothing while the button is on no form yet, as while designer code builds
        ' it, and no Click goes out then.
        Dim form As Form = FindForm()
        ' The designer setting Value True while its VB6Form initializes raises nothing; the user
        ' selecting the button later raises Click once, and losing the selection raises none.
        If Checked AndAlso form IsNot Nothing AndAlso Not (TypeOf form Is VB6Form AndAlso DirectCast(form, VB6Form).ObjectIsInitializing) Then OnClickEvent()
    End Sub

    Protected Overridable Sub OnClickEvent()
        ' Sent through VB6EventDispatcher by name; Overridable so a derived control can change how
        ' Click goes out.
        VB6EventDispatcher.Raise(Me, "Click")
    End Sub

    Public Property Picture As Image
        Get
            ' Picture maps straight to Image, with no SetControlImage step after it.
            Return Image
        End Get
        Set(value As Image)
            Image = value
        End Set
    End Property

    <DefaultValue(VBRUN.ButtonConstants.vbButtonStandard)>
    Public Property Style As VBRUN.ButtonConstants
        Get
            Return If(Appearance = Windows.Forms.Appearance.Button, VBRUN.ButtonConstants.vbButtonGraphical, VBRUN.ButtonConstants.vbButtonStandard)
        End Get
        Set(value As VBRUN.ButtonConstants)
            ' Graphical style draws the option button as a push button through Appearance Button;
            ' any other value gives Normal.
            Appearance = If(value = VBRUN.ButtonConstants.vbButtonGraphical, Windows.Forms.Appearance.Button, Windows.Forms.Appearance.Normal)
        End Set
    End Property

    Public Property Alignment As VBRUN.AlignmentConstants
        Get
            ' Only MiddleRight reads vbRightJustify.
            Return If(CheckAlign = ContentAlignment.MiddleRight, VBRUN.AlignmentConstants.vbRightJustify, VBRUN.AlignmentConstants.vbLeftJustify)
        End Get
        Set(value As VBRUN.AlignmentConstants)
            ' Any value but vbRightJustify puts the button on the left, always in the middle row.
            CheckAlign = If(value = VBRUN.AlignmentConstants.vbRightJustify, ContentAlignment.MiddleRight, ContentAlignment.MiddleLeft)
        End Set
    End Property

    Public Property MaskColor As Color = Color.Silver
    Public Property UseMaskColor As Boolean

#Region "VB6 control members"

    ''' <summary>
    ''' Index within its control array, from VB6Utils.GetControlIndex.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Index As Short Implements IVB6Component.Index
        Get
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

    Private ReadOnly Property IVB6Component_Parent As Object Implements IVB6Component.Parent
        Get
            ' Parent is the form, found through any nesting; Nothing before the button is on one.
            Return FindForm()
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Container As Object Implements IVB6Control.Container
        Get
            Return MyBase.Parent
        End Get
        Set(value As Object)
            ' Moving the button to another container also moves it into that container's group.
            MyBase.Parent = CType(value, Control)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property hWnd As Integer
        Get
            Return VB6Utils.GetControlHandle(Me)
        End Get
    End Property

    ''' <summary>
    ''' Readable at any time from the weak table, "" when never set.
    ''' </summary>
    <DefaultValue(""), Category("Misc")>
    Public Property ToolTipText As String
        Get
            Return VB6ControlSupport.GetToolTipText(Me)
        End Get
        Set(value As String)
            VB6ControlSupport.SetToolTipText(Me, value)
        End Set
    End Property

    <DefaultValue(0), Category("Misc")>
    Public Property HelpContextID As Integer

    <DefaultValue(VB6AppearanceConstants.ThreeD), Category("Appearance")>
    Public Property Appearance As VB6AppearanceConstants = VB6AppearanceConstants.ThreeD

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
            ' Points, from SizeInPoints.
            Return Font.SizeInPoints
        End Get
        Set(value As Single)
            Font = VB6Support.FontChangeSize6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontBold As Boolean
        Get
            Return Font.Bold
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeBold6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontItalic As Boolean
        Get
            Return Font.Italic
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeItalic6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontUnderline As Boolean
        Get
            Return Font.Underline
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeStyle6(Font, FontStyle.Underline, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontStrikethru As Boolean
        Get
            Return Font.Strikeout
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeStyle6(Font, FontStyle.Strikeout, value)
        End Set
    End Property

    Public Sub SetFocus()
        ' SetFocus is Focus under its VB6 name.
        Focus()
    End Sub

    Public Sub ZOrder(Optional position As Integer = 0)
        ' 0 to the front, anything else to the back.
        If position = 0 Then BringToFront() Else SendToBack()
    End Sub

    ''' <summary>Position and size in the container's scale (twips unless it sets another ScaleMode).</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Left As Single
        Get
            ' Position in the container's scale, with isSize False.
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

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Width As Single
        Get
            Return VB6ControlSupport.FromPixels(Me, MyBase.Width, True, True)
        End Get
        Set(value As Single)
            ' Sizes are rounded to whole pixels on assignment.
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

    Public Sub Move(left As Single, Optional top As Object = Nothing, Optional width As Object = Nothing, Optional height As Object = Nothing)
        ' Only the arguments that are passed are applied, Left first.
        Me.Left = left
        If top IsNot Nothing Then Me.Top = CSng(top)
        If width IsNot Nothing Then Me.Width = CSng(width)
        If height IsNot Nothing Then Me.Height = CSng(height)
    End Sub

    Public Shadows Event KeyDown As VB6KeyEventHandler
    Public Shadows Event KeyPress As VB6KeyPressEventHandler
    Public Shadows Event KeyUp As VB6KeyEventHandler

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        ' RaiseKey runs after the base KeyDown and can still mark the key handled.
        VB6ControlSupport.RaiseKey(Me, "KeyDown", e)
    End Sub

    Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
        MyBase.OnKeyUp(e)
        VB6ControlSupport.RaiseKey(Me, "KeyUp", e)
    End Sub

    Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        ' The VB6 KeyPress can drop or change the character before the button acts on it.
        VB6ControlSupport.RaiseKeyPress(Me, e)
    End Sub

    Public Shadows Event MouseDown As VB6MouseEventHandler
    Public Shadows Event MouseMove As VB6MouseEventHandler
    Public Shadows Event MouseUp As VB6MouseEventHandler

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        VB6ControlSupport.RaiseMouse(Me, "MouseDown", e)
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' Button is the set held at this moment; X and Y are in the container's scale.
        VB6ControlSupport.RaiseMouse(Me, "MouseMove", e)
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        VB6ControlSupport.RaiseMouse(Me, "MouseUp", e)
    End Sub


    Public Event DblClick As VB6EventHandler

    Protected Overrides Sub OnDoubleClick(e As EventArgs)
        MyBase.OnDoubleClick(e)
        ' DblClick goes out unless VB6Utils.TakeIgnoredEvent takes it.
        If Not VB6Utils.TakeIgnoredEvent("DblClick") Then VB6EventDispatcher.Raise(Me, "DblClick")
    End Sub

    Public Event Validate As VB6CancelEventHandler

    Protected Overrides Sub OnValidating(e As CancelEventArgs)
        MyBase.OnValidating(e)
        ' DispatchValidate gets the same e, so it can keep the focus on the button.
        If Not VB6Utils.TakeIgnoredEvent("Validate") Then VB6Utils.DispatchValidate(Me, e)
    End Sub

    Public Shadows Event DragDrop As VB6DragDropEventHandler
    Public Shadows Event DragOver As VB6DragOverEventHandler

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DragIcon As Image

    <DefaultValue(VBRUN.DragModeConstants.vbManual)>
    Public Property DragMode As VBRUN.DragModeConstants

    ''' <summary>VB6 Drag: vbBeginDrag starts dragging the control, which is the Source of the DragDrop where it is dropped.</summary>
    Public Sub Drag(Optional action As Integer = 1)
        ' A drag of the button starts only for vbBeginDrag.
        VB6ControlSupport.Drag(Me, action)
    End Sub

    Protected Overrides Sub OnDragDrop(e As DragEventArgs)
        MyBase.OnDragDrop(e)
        ' The VB6 DragDrop carries the dragged control as Source.
        VB6ControlSupport.RaiseDragDrop(Me, e)
    End Sub

    Protected Overrides Sub OnDragOver(e As DragEventArgs)
        MyBase.OnDragOver(e)
        ' VB6 drags get the Move effect and a DragOver; others keep what the base set.
        VB6ControlSupport.RaiseDragOver(Me, e)
    End Sub

    Public Shared Widening Operator CType(obj As VB6OptionButton) As VB6Variant
        Return VB6Variant.ConvertFromType(obj)
    End Operator

    ''' <summary>
    ''' Reads a VB6OptionButton back out of a VB6Variant.
    ''' </summary>
    Public Shared Widening Operator CType(var As VB6Variant) As VB6OptionButton
        Return VB6Variant.ConvertToType(Of VB6OptionButton)(var)
    End Operator

#End Region

End Class

''' <summary>
''' Button with the VB6 CommandButton's Caption, Value, Default, Cancel, Style, Picture and
''' MousePointer, focus on its access key before Click, and the common VB6 key, mouse, double-click,
''' Validate and drag events and geometry; Click is not redeclared, so the .NET Click serves.
''' </summary>
Public Class VB6CommandButton
    Inherits Button
    Implements IVB6Control

    Public Property Caption As String
        Get
            ' Caption reads and writes Text, where an ampersand marks the access key.
            Return Text
        End Get
        Set(value As String)
            Text = value
        End Set
    End Property

    ''' <summary>Setting Value to True clicks the button, as in VB6.</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Value As Boolean
        Get
            ' Value always reads False; it exists to be set.
            Return False
        End Get
        Set(value As Boolean)
            ' Setting True calls PerformClick, which raises Click as a user's click would; False
            ' does nothing.
            If value Then PerformClick()
        End Set
    End Property

    ''' <summary>
    ''' Its access key gives the button the focus before its Click, as in VB6 (a dialog tells by its ActiveControl which
    ''' button closed it); Mono's button clicks without.
    ''' </summary>
    Protected Overrides Function ProcessMnemonic(charCode As Char) As Boolean
        ' Select comes before the base call, so the button holds the focus, and is the form's
        ' ActiveControl, when the base processing clicks it; with UseMnemonic off, a button that
        ' cannot be selected, or a character that is not its access key, nothing is selected.
        If UseMnemonic AndAlso CanSelect AndAlso IsMnemonic(charCode, Text) Then [Select]()
        Return MyBase.ProcessMnemonic(charCode)
    End Function

    ''' <summary>
    ''' The VB6 MousePointer value as last set.
    ''' </summary>
    Private _mousePointer As VBRUN.MousePointerConstants

    Public Property MousePointer As VBRUN.MousePointerConstants
        Get
            Return _mousePointer
        End Get
        Set(value As VBRUN.MousePointerConstants)
            _mousePointer = value
            ' Only vbHourglass and vbArrowHourglass switch the wait cursor on; any other value
            ' switches it off, and the getter returns the stored number either way.
            UseWaitCursor = value = VBRUN.MousePointerConstants.vbHourglass OrElse value = VBRUN.MousePointerConstants.vbArrowHourglass
        End Set
    End Property

    ''' <summary>
    ''' _picture keeps the picture while Style is standard, so turning Style graphical later shows
    ''' it.
    ''' </summary>
    Private _picture As Image

    Public Property Picture As Image
        Get
            Return _picture
        End Get
        Set(value As Image)
            _picture = value
            SetControlImage()
        End Set
    End Property

    ''' <summary>Shows Picture on the button when its Style is graphical.</summary>
    Protected Overridable Sub SetControlImage()
        ' Image shows the picture only in graphical style; in standard style Image is cleared but
        ' _picture stays.
        Image = If(Style = VBRUN.ButtonConstants.vbButtonGraphical, _picture, Nothing)
        If Image IsNot Nothing Then
            ' With a picture the image sits at the top centre and the caption at the bottom
            ' centre; without one, ImageAlign and TextAlign keep what they had.
            ImageAlign = ContentAlignment.TopCenter
            TextAlign = ContentAlignment.BottomCenter
        End If
    End Sub

    Private _style As VBRUN.ButtonConstants

    <DefaultValue(VBRUN.ButtonConstants.vbButtonStandard)>
    Public Property Style As VBRUN.ButtonConstants
        Get
            Return _style
        End Get
        Set(value As VBRUN.ButtonConstants)
            ' Style calls SetControlImage as Picture does, so the two may be set in either order.
            _style = value
            SetControlImage()
        End Set
    End Property

    Public Property MaskColor As Color = Color.Silver
    Public Property UseMaskColor As Boolean

    ''' <summary>VB6 Default: the button that Enter clicks on its form.</summary>
    <DefaultValue(False)>
    Public Property [Default] As Boolean
        Get
            Dim f = FindForm()
            ' True only when the button's form has it as AcceptButton, the button that Enter
            ' clicks; on no form it reads False.
            Return f IsNot Nothing AndAlso f.AcceptButton Is Me
        End Get
        Set(value As Boolean)
            Dim f = FindForm()
            ' Before the button is on a form there is nothing to hold the setting, and it is
            ' dropped.
            If f IsNot Nothing Then f.AcceptButton = If(value, Me, Nothing)
        End Set
    End Property

    ''' <summary>VB6 Cancel: the button that Esc clicks on its form.</summary>
    <DefaultValue(False)>
    Public Property Cancel As Boolean
        Get
            Dim f = FindForm()
            ' True only when the button's form has it as CancelButton; on no form it reads False.
            Return f IsNot Nothing AndAlso f.CancelButton Is Me
        End Get
        Set(value As Boolean)
            Dim f = FindForm()
            ' Before the button is on a form the setting is dropped.
            If f IsNot Nothing Then f.CancelButton = If(value, Me, Nothing)
        End Set
    End Property

#Region "VB6 control members"

    ''' <summary>
    ''' Index within its control array, from VB6Utils.GetControlIndex.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Index As Short Implements IVB6Component.Index
        Get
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

    Private ReadOnly Property IVB6Component_Parent As Object Implements IVB6Component.Parent
        Get
            ' Parent is the form, through any nesting; Nothing before the button is on a form.
            Return FindForm()
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Container As Object Implements IVB6Control.Container
        Get
            Return MyBase.Parent
        End Get
        Set(value As Object)
            ' A value that is no Control throws InvalidCastException.
            MyBase.Parent = CType(value, Control)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property hWnd As Integer
        Get
            Return VB6Utils.GetControlHandle(Me)
        End Get
    End Property

    ''' <summary>
    ''' Kept in the weak table and shown by the form's ToolTip once the button is on a VB6 form.
    ''' </summary>
    <DefaultValue(""), Category("Misc")>
    Public Property ToolTipText As String
        Get
            Return VB6ControlSupport.GetToolTipText(Me)
        End Get
        Set(value As String)
            VB6ControlSupport.SetToolTipText(Me, value)
        End Set
    End Property

    <DefaultValue(0), Category("Misc")>
    Public Property HelpContextID As Integer

    <DefaultValue(VB6AppearanceConstants.ThreeD), Category("Appearance")>
    Public Property Appearance As VB6AppearanceConstants = VB6AppearanceConstants.ThreeD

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
            ' Points, from SizeInPoints.
            Return Font.SizeInPoints
        End Get
        Set(value As Single)
            Font = VB6Support.FontChangeSize6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontBold As Boolean
        Get
            Return Font.Bold
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeBold6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontItalic As Boolean
        Get
            Return Font.Italic
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeItalic6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontUnderline As Boolean
        Get
            Return Font.Underline
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeStyle6(Font, FontStyle.Underline, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontStrikethru As Boolean
        Get
            Return Font.Strikeout
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeStyle6(Font, FontStyle.Strikeout, value)
        End Set
    End Property

    Public Sub SetFocus()
        ' SetFocus is Focus under its VB6 name.
        Focus()
    End Sub

    Public Sub ZOrder(Optional position As Integer = 0)
        ' 0 to the front, anything else to the back.
        If position = 0 Then BringToFront() Else SendToBack()
    End Sub

    ''' <summary>Position and size in the container's scale (twips unless it sets another ScaleMode).</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Left As Single
        Get
            ' Left in the container's scale, as a position.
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

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Width As Single
        Get
            Return VB6ControlSupport.FromPixels(Me, MyBase.Width, True, True)
        End Get
        Set(value As Single)
            ' Width in the container's scale, rounded to whole pixels when set.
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

    Public Sub Move(left As Single, Optional top As Object = Nothing, Optional width As Object = Nothing, Optional height As Object = Nothing)
        ' Only the arguments that are passed are applied, Left first.
        Me.Left = left
        If top IsNot Nothing Then Me.Top = CSng(top)
        If width IsNot Nothing Then Me.Width = CSng(width)
        If height IsNot Nothing Then Me.Height = CSng(height)
    End Sub

    Public Shadows Event KeyDown As VB6KeyEventHandler
    Public Shadows Event KeyPress As VB6KeyPressEventHandler
    Public Shadows Event KeyUp As VB6KeyEventHandler

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        ' The base KeyDown runs first; a KeyCode of 0 after the dispatch marks the key handled.
        VB6ControlSupport.RaiseKey(Me, "KeyDown", e)
    End Sub

    Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
        MyBase.OnKeyUp(e)
        VB6ControlSupport.RaiseKey(Me, "KeyUp", e)
    End Sub

    Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        ' A KeyAscii of 0 after the dispatch drops the character.
        VB6ControlSupport.RaiseKeyPress(Me, e)
    End Sub

    Public Shadows Event MouseDown As VB6MouseEventHandler
    Public Shadows Event MouseMove As VB6MouseEventHandler
    Public Shadows Event MouseUp As VB6MouseEventHandler

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        VB6ControlSupport.RaiseMouse(Me, "MouseDown", e)
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' Button is the set held at this moment; X and Y are in the container's scale.
        VB6ControlSupport.RaiseMouse(Me, "MouseMove", e)
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        VB6ControlSupport.RaiseMouse(Me, "MouseUp", e)
    End Sub


    Public Event DblClick As VB6EventHandler

    Protected Overrides Sub OnDoubleClick(e As EventArgs)
        MyBase.OnDoubleClick(e)
        ' DblClick goes out unless VB6Utils.TakeIgnoredEvent takes it.
        If Not VB6Utils.TakeIgnoredEvent("DblClick") Then VB6EventDispatcher.Raise(Me, "DblClick")
    End Sub

    Public Event Validate As VB6CancelEventHandler

    Protected Overrides Sub OnValidating(e As CancelEventArgs)
        MyBase.OnValidating(e)
        ' The same CancelEventArgs goes to DispatchValidate.
        If Not VB6Utils.TakeIgnoredEvent("Validate") Then VB6Utils.DispatchValidate(Me, e)
    End Sub

    Public Shadows Event DragDrop As VB6DragDropEventHandler
    Public Shadows Event DragOver As VB6DragOverEventHandler

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DragIcon As Image

    <DefaultValue(VBRUN.DragModeConstants.vbManual)>
    Public Property DragMode As VBRUN.DragModeConstants

    ''' <summary>VB6 Drag: vbBeginDrag starts dragging the control, which is the Source of the DragDrop where it is dropped.</summary>
    Public Sub Drag(Optional action As Integer = 1)
        ' A drag of the button starts only for vbBeginDrag.
        VB6ControlSupport.Drag(Me, action)
    End Sub

    Protected Overrides Sub OnDragDrop(e As DragEventArgs)
        MyBase.OnDragDrop(e)
        ' The VB6 DragDrop names the dragged control as Source.
        VB6ControlSupport.RaiseDragDrop(Me, e)
    End Sub

    Protected Overrides Sub OnDragOver(e As DragEventArgs)
        MyBase.OnDragOver(e)
        ' VB6 drags get the Move effect and a DragOver.
        VB6ControlSupport.RaiseDragOver(Me, e)
    End Sub

    Public Shared Widening Operator CType(obj As VB6CommandButton) As VB6Variant
        Return VB6Variant.ConvertFromType(obj)
    End Operator

    ''' <summary>
    ''' Reads a VB6CommandButton back out of a VB6Variant.
    ''' </summary>
    Public Shared Widening Operator CType(var As VB6Variant) As VB6CommandButton
        Return VB6Variant.ConvertToType(Of VB6CommandButton)(var)
    End Operator

#End Region

End Class

''' <summary>
''' GroupBox with a VB6 Caption, holding other VB6 controls, with VB6 mouse, double-click, Validate
''' and drag events and position and size in its own container's scale; it raises no key events.
''' </summary>
Public Class VB6Frame
    Inherits GroupBox
    Implements IVB6Control

    Public Property Caption As String
        Get
            ' Caption is Text, drawn in the frame's top edge.
            Return Text
        End Get
        Set(value As String)
            Text = value
        End Set
    End Property

    Public Shadows Property BorderStyle As VB6BorderStyleConstants = VB6BorderStyleConstants.FixedSingle

#Region "VB6 control members"

    ''' <summary>
    ''' Index within its control array, from VB6Utils.GetControlIndex.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Index As Short Implements IVB6Component.Index
        Get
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

    Private ReadOnly Property IVB6Component_Parent As Object Implements IVB6Component.Parent
        Get
            ' The form holding the frame; controls inside the frame have the frame as Container
            ' but the same form as Parent.
            Return FindForm()
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Container As Object Implements IVB6Control.Container
        Get
            Return MyBase.Parent
        End Get
        Set(value As Object)
            ' Moving the frame to another container carries its child controls along.
            MyBase.Parent = CType(value, Control)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property hWnd As Integer
        Get
            Return VB6Utils.GetControlHandle(Me)
        End Get
    End Property

    ''' <summary>
    ''' The text is kept for the frame itself; its child controls keep their own.
    ''' </summary>
    <DefaultValue(""), Category("Misc")>
    Public Property ToolTipText As String
        Get
            Return VB6ControlSupport.GetToolTipText(Me)
        End Get
        Set(value As String)
            VB6ControlSupport.SetToolTipText(Me, value)
        End Set
    End Property

    <DefaultValue(0), Category("Misc")>
    Public Property HelpContextID As Integer

    <DefaultValue(VB6AppearanceConstants.ThreeD), Category("Appearance")>
    Public Property Appearance As VB6AppearanceConstants = VB6AppearanceConstants.ThreeD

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
            ' Points, from SizeInPoints; child controls keep their own Font once they have one
            ' set.
            Return Font.SizeInPoints
        End Get
        Set(value As Single)
            Font = VB6Support.FontChangeSize6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontBold As Boolean
        Get
            Return Font.Bold
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeBold6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontItalic As Boolean
        Get
            Return Font.Italic
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeItalic6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontUnderline As Boolean
        Get
            Return Font.Underline
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeStyle6(Font, FontStyle.Underline, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontStrikethru As Boolean
        Get
            Return Font.Strikeout
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeStyle6(Font, FontStyle.Strikeout, value)
        End Set
    End Property

    Public Sub SetFocus()
        ' SetFocus is Focus under its VB6 name.
        Focus()
    End Sub

    Public Sub ZOrder(Optional position As Integer = 0)
        ' 0 to the front, anything else to the back, taking the child controls with it.
        If position = 0 Then BringToFront() Else SendToBack()
    End Sub

    ''' <summary>Position and size in the container's scale (twips unless it sets another ScaleMode).</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Left As Single
        Get
            ' Left in the scale of the frame's own container, as a position.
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

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Width As Single
        Get
            Return VB6ControlSupport.FromPixels(Me, MyBase.Width, True, True)
        End Get
        Set(value As Single)
            ' Width in the container's scale, rounded to whole pixels when set.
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

    Public Sub Move(left As Single, Optional top As Object = Nothing, Optional width As Object = Nothing, Optional height As Object = Nothing)
        ' Only the arguments that are passed are applied, Left first.
        Me.Left = left
        If top IsNot Nothing Then Me.Top = CSng(top)
        If width IsNot Nothing Then Me.Width = CSng(width)
        If height IsNot Nothing Then Me.Height = CSng(height)
    End Sub

    Public Shadows Event MouseDown As VB6MouseEventHandler
    Public Shadows Event MouseMove As VB6MouseEventHandler
    Public Shadows Event MouseUp As VB6MouseEventHandler

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        VB6ControlSupport.RaiseMouse(Me, "MouseDown", e)
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' Mouse coordinates are in the scale of the frame's container, measured from the frame's
        ' corner.
        VB6ControlSupport.RaiseMouse(Me, "MouseMove", e)
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        VB6ControlSupport.RaiseMouse(Me, "MouseUp", e)
    End Sub


    Public Event DblClick As VB6EventHandler

    Protected Overrides Sub OnDoubleClick(e As EventArgs)
        MyBase.OnDoubleClick(e)
        ' DblClick goes out unless VB6Utils.TakeIgnoredEvent takes it.
        If Not VB6Utils.TakeIgnoredEvent("DblClick") Then VB6EventDispatcher.Raise(Me, "DblClick")
    End Sub

    Public Event Validate As VB6CancelEventHandler

    Protected Overrides Sub OnValidating(e As CancelEventArgs)
        MyBase.OnValidating(e)
        ' The same CancelEventArgs goes to DispatchValidate.
        If Not VB6Utils.TakeIgnoredEvent("Validate") Then VB6Utils.DispatchValidate(Me, e)
    End Sub

    Public Shadows Event DragDrop As VB6DragDropEventHandler
    Public Shadows Event DragOver As VB6DragOverEventHandler

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DragIcon As Image

    <DefaultValue(VBRUN.DragModeConstants.vbManual)>
    Public Property DragMode As VBRUN.DragModeConstants

    ''' <summary>VB6 Drag: vbBeginDrag starts dragging the control, which is the Source of the DragDrop where it is dropped.</summary>
    Public Sub Drag(Optional action As Integer = 1)
        ' A drag of the frame starts only for vbBeginDrag.
        VB6ControlSupport.Drag(Me, action)
    End Sub

    Protected Overrides Sub OnDragDrop(e As DragEventArgs)
        MyBase.OnDragDrop(e)
        ' A VB6 drag dropped on the frame itself, not on a child, raises DragDrop here.
        VB6ControlSupport.RaiseDragDrop(Me, e)
    End Sub

    Protected Overrides Sub OnDragOver(e As DragEventArgs)
        MyBase.OnDragOver(e)
        ' VB6 drags get the Move effect and a DragOver.
        VB6ControlSupport.RaiseDragOver(Me, e)
    End Sub

    Public Shared Widening Operator CType(obj As VB6Frame) As VB6Variant
        Return VB6Variant.ConvertFromType(obj)
    End Operator

    ''' <summary>
    ''' Reads a VB6Frame back out of a VB6Variant.
    ''' </summary>
    Public Shared Widening Operator CType(var As VB6Variant) As VB6Frame
        Return VB6Variant.ConvertToType(Of VB6Frame)(var)
    End Operator

#End Region

End Class

''' <summary>
''' Panel with the same VB6 members and events as VB6Frame, for a frame without a border: a
''' container for other VB6 controls with VB6 mouse, double-click, Validate and drag events, and
''' geometry in its container's scale.
''' </summary>
Public Class VB6FrameNoBorder
    Inherits Panel
    Implements IVB6Control

    Public Property Caption As String
        Get
            ' Caption is kept in Text, which a Panel does not draw.
            Return Text
        End Get
        Set(value As String)
            Text = value
        End Set
    End Property

#Region "VB6 control members"

    ''' <summary>
    ''' Index within its control array, from VB6Utils.GetControlIndex.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Index As Short Implements IVB6Component.Index
        Get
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

    Private ReadOnly Property IVB6Component_Parent As Object Implements IVB6Component.Parent
        Get
            ' The form holding the panel, through any nesting.
            Return FindForm()
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Container As Object Implements IVB6Control.Container
        Get
            Return MyBase.Parent
        End Get
        Set(value As Object)
            ' A value that is no Control throws InvalidCastException; the child controls move with
            ' the panel.
            MyBase.Parent = CType(value, Control)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property hWnd As Integer
        Get
            Return VB6Utils.GetControlHandle(Me)
        End Get
    End Property

    ''' <summary>
    ''' The text is kept for the panel itself and shown once it is on a VB6 form.
    ''' </summary>
    <DefaultValue(""), Category("Misc")>
    Public Property ToolTipText As String
        Get
            Return VB6ControlSupport.GetToolTipText(Me)
        End Get
        Set(value As String)
            VB6ControlSupport.SetToolTipText(Me, value)
        End Set
    End Property

    <DefaultValue(0), Category("Misc")>
    Public Property HelpContextID As Integer

    <DefaultValue(VB6AppearanceConstants.ThreeD), Category("Appearance")>
    Public Property Appearance As VB6AppearanceConstants = VB6AppearanceConstants.ThreeD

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
            ' Points, from SizeInPoints.
            Return Font.SizeInPoints
        End Get
        Set(value As Single)
            Font = VB6Support.FontChangeSize6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontBold As Boolean
        Get
            Return Font.Bold
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeBold6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontItalic As Boolean
        Get
            Return Font.Italic
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeItalic6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontUnderline As Boolean
        Get
            Return Font.Underline
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeStyle6(Font, FontStyle.Underline, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontStrikethru As Boolean
        Get
            Return Font.Strikeout
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeStyle6(Font, FontStyle.Strikeout, value)
        End Set
    End Property

    Public Sub SetFocus()
        ' SetFocus is Focus under its VB6 name.
        Focus()
    End Sub

    Public Sub ZOrder(Optional position As Integer = 0)
        ' 0 to the front, anything else to the back.
        If position = 0 Then BringToFront() Else SendToBack()
    End Sub

    ''' <summary>Position and size in the container's scale (twips unless it sets another ScaleMode).</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Left As Single
        Get
            ' Left in the container's scale, as a position.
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

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Width As Single
        Get
            Return VB6ControlSupport.FromPixels(Me, MyBase.Width, True, True)
        End Get
        Set(value As Single)
            ' Width in the container's scale, rounded to whole pixels when set.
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

    Public Sub Move(left As Single, Optional top As Object = Nothing, Optional width As Object = Nothing, Optional height As Object = Nothing)
        ' Only the arguments that are passed are applied, Left first.
        Me.Left = left
        If top IsNot Nothing Then Me.Top = CSng(top)
        If width IsNot Nothing Then Me.Width = CSng(width)
        If height IsNot Nothing Then Me.Height = CSng(height)
    End Sub

    Public Shadows Event MouseDown As VB6MouseEventHandler
    Public Shadows Event MouseMove As VB6MouseEventHandler
    Public Shadows Event MouseUp As VB6MouseEventHandler

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        VB6ControlSupport.RaiseMouse(Me, "MouseDown", e)
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' Mouse coordinates are in the container's scale, measured from the panel's corner.
        VB6ControlSupport.RaiseMouse(Me, "MouseMove", e)
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        VB6ControlSupport.RaiseMouse(Me, "MouseUp", e)
    End Sub


    Public Event DblClick As VB6EventHandler

    Protected Overrides Sub OnDoubleClick(e As EventArgs)
        MyBase.OnDoubleClick(e)
        ' DblClick goes out unless VB6Utils.TakeIgnoredEvent takes it.
        If Not VB6Utils.TakeIgnoredEvent("DblClick") Then VB6EventDispatcher.Raise(Me, "DblClick")
    End Sub

    Public Event Validate As VB6CancelEventHandler

    Protected Overrides Sub OnValidating(e As CancelEventArgs)
        MyBase.OnValidating(e)
        ' The same CancelEventArgs goes to DispatchValidate.
        If Not VB6Utils.TakeIgnoredEvent("Validate") Then VB6Utils.DispatchValidate(Me, e)
    End Sub

    Public Shadows Event DragDrop As VB6DragDropEventHandler
    Public Shadows Event DragOver As VB6DragOverEventHandler

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DragIcon As Image

    <DefaultValue(VBRUN.DragModeConstants.vbManual)>
    Public Property DragMode As VBRUN.DragModeConstants

    ''' <summary>VB6 Drag: vbBeginDrag starts dragging the control, which is the Source of the DragDrop where it is dropped.</summary>
    Public Sub Drag(Optional action As Integer = 1)
        ' A drag of the panel starts only for vbBeginDrag.
        VB6ControlSupport.Drag(Me, action)
    End Sub

    Protected Overrides Sub OnDragDrop(e As DragEventArgs)
        MyBase.OnDragDrop(e)
        ' The VB6 DragDrop names the dragged control as Source.
        VB6ControlSupport.RaiseDragDrop(Me, e)
    End Sub

    Protected Overrides Sub OnDragOver(e As DragEventArgs)
        MyBase.OnDragOver(e)
        ' VB6 drags get the Move effect and a DragOver.
        VB6ControlSupport.RaiseDragOver(Me, e)
    End Sub

    Public Shared Widening Operator CType(obj As VB6FrameNoBorder) As VB6Variant
        Return VB6Variant.ConvertFromType(obj)
    End Operator

    ''' <summary>
    ''' Reads a VB6FrameNoBorder back out of a VB6Variant.
    ''' </summary>
    Public Shared Widening Operator CType(var As VB6Variant) As VB6FrameNoBorder
        Return VB6Variant.ConvertToType(Of VB6FrameNoBorder)(var)
    End Operator

#End Region

End Class

''' <summary>
''' PictureBox with the VB6 Image control's Picture, Stretch and BorderStyle, VB6 mouse,
''' double-click and drag events, and position and size in the container's scale; it raises no key
''' or Validate events.
''' </summary>
Public Class VB6Image
    Inherits PictureBox
    Implements IVB6Control

    Public Property Picture As Image
        Get
            ' Picture is the base Image.
            Return Image
        End Get
        Set(value As Image)
            Image = value
        End Set
    End Property

    ''' <summary>Stretch sizes the picture to the control; otherwise the control takes the picture's size.</summary>
    <DefaultValue(False)>
    Public Property Stretch As Boolean
        Get
            ' Only StretchImage reads True; Zoom, CenterImage or AutoSize read False.
            Return SizeMode = PictureBoxSizeMode.StretchImage
        End Get
        Set(value As Boolean)
            ' False sets Normal, which draws the picture at the top left at its own size, clipped
            ' to the control, whose size stays as set.
            SizeMode = If(value, PictureBoxSizeMode.StretchImage, PictureBoxSizeMode.Normal)
        End Set
    End Property

    Public Shadows Property BorderStyle As VB6BorderStyleConstants
        Get
            ' Only None reads None; FixedSingle and Fixed3D both read FixedSingle.
            Return If(MyBase.BorderStyle = Windows.Forms.BorderStyle.None, VB6BorderStyleConstants.None, VB6BorderStyleConstants.FixedSingle)
        End Get
        Set(value As VB6BorderStyleConstants)
            ' Any value other than None gives a single-line border.
            MyBase.BorderStyle = If(value = VB6BorderStyleConstants.None, Windows.Forms.BorderStyle.None, Windows.Forms.BorderStyle.FixedSingle)
        End Set
    End Property

#Region "VB6 control members"

    ''' <summary>
    ''' Index within its control array, from VB6Utils.GetControlIndex.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Index As Short Implements IVB6Component.Index
        Get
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

    Private ReadOnly Property IVB6Component_Parent As Object Implements IVB6Component.Parent
        Get
            ' The form holding the image, through any nesting; Nothing before it is on one.
            Return FindForm()
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Container As Object Implements IVB6Control.Container
        Get
            Return MyBase.Parent
        End Get
        Set(value As Object)
            ' A value that is no Control throws InvalidCastException.
            MyBase.Parent = CType(value, Control)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property hWnd As Integer
        Get
            Return VB6Utils.GetControlHandle(Me)
        End Get
    End Property

    ''' <summary>
    ''' Kept in the weak table, so it can be set before the image is on a form.
    ''' </summary>
    <DefaultValue(""), Category("Misc")>
    Public Property ToolTipText As String
        Get
            Return VB6ControlSupport.GetToolTipText(Me)
        End Get
        Set(value As String)
            VB6ControlSupport.SetToolTipText(Me, value)
        End Set
    End Property

    <DefaultValue(0), Category("Misc")>
    Public Property HelpContextID As Integer

    <DefaultValue(VB6AppearanceConstants.ThreeD), Category("Appearance")>
    Public Property Appearance As VB6AppearanceConstants = VB6AppearanceConstants.ThreeD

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
            ' Points, from SizeInPoints.
            Return Font.SizeInPoints
        End Get
        Set(value As Single)
            Font = VB6Support.FontChangeSize6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontBold As Boolean
        Get
            Return Font.Bold
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeBold6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontItalic As Boolean
        Get
            Return Font.Italic
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeItalic6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontUnderline As Boolean
        Get
            Return Font.Underline
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeStyle6(Font, FontStyle.Underline, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontStrikethru As Boolean
        Get
            Return Font.Strikeout
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeStyle6(Font, FontStyle.Strikeout, value)
        End Set
    End Property

    Public Sub SetFocus()
        ' SetFocus is Focus under its VB6 name; a picture box does not take the focus.
        Focus()
    End Sub

    Public Sub ZOrder(Optional position As Integer = 0)
        ' 0 to the front, anything else to the back.
        If position = 0 Then BringToFront() Else SendToBack()
    End Sub

    ''' <summary>Position and size in the container's scale (twips unless it sets another ScaleMode).</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Left As Single
        Get
            ' Left in the container's scale, as a position.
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

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Width As Single
        Get
            Return VB6ControlSupport.FromPixels(Me, MyBase.Width, True, True)
        End Get
        Set(value As Single)
            ' Width in the container's scale, rounded to whole pixels when set; in Stretch mode
            ' the picture follows the new size.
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

    Public Sub Move(left As Single, Optional top As Object = Nothing, Optional width As Object = Nothing, Optional height As Object = Nothing)
        ' Only the arguments that are passed are applied, Left first.
        Me.Left = left
        If top IsNot Nothing Then Me.Top = CSng(top)
        If width IsNot Nothing Then Me.Width = CSng(width)
        If height IsNot Nothing Then Me.Height = CSng(height)
    End Sub

    Public Shadows Event MouseDown As VB6MouseEventHandler
    Public Shadows Event MouseMove As VB6MouseEventHandler
    Public Shadows Event MouseUp As VB6MouseEventHandler

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        VB6ControlSupport.RaiseMouse(Me, "MouseDown", e)
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' Mouse coordinates are in the container's scale, measured from the image's corner.
        VB6ControlSupport.RaiseMouse(Me, "MouseMove", e)
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        VB6ControlSupport.RaiseMouse(Me, "MouseUp", e)
    End Sub


    Public Event DblClick As VB6EventHandler

    Protected Overrides Sub OnDoubleClick(e As EventArgs)
        MyBase.OnDoubleClick(e)
        ' DblClick goes out unless VB6Utils.TakeIgnoredEvent takes it.
        If Not VB6Utils.TakeIgnoredEvent("DblClick") Then VB6EventDispatcher.Raise(Me, "DblClick")
    End Sub

    Public Shadows Event DragDrop As VB6DragDropEventHandler
    Public Shadows Event DragOver As VB6DragOverEventHandler

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DragIcon As Image

    <DefaultValue(VBRUN.DragModeConstants.vbManual)>
    Public Property DragMode As VBRUN.DragModeConstants

    ''' <summary>VB6 Drag: vbBeginDrag starts dragging the control, which is the Source of the DragDrop where it is dropped.</summary>
    Public Sub Drag(Optional action As Integer = 1)
        ' A drag of the image starts only for vbBeginDrag.
        VB6ControlSupport.Drag(Me, action)
    End Sub

    Protected Overrides Sub OnDragDrop(e As DragEventArgs)
        MyBase.OnDragDrop(e)
        ' The VB6 DragDrop names the dragged control as Source.
        VB6ControlSupport.RaiseDragDrop(Me, e)
    End Sub

    Protected Overrides Sub OnDragOver(e As DragEventArgs)
        MyBase.OnDragOver(e)
        ' VB6 drags get the Move effect and a DragOver.
        VB6ControlSupport.RaiseDragOver(Me, e)
    End Sub

    Public Shared Widening Operator CType(obj As VB6Image) As VB6Variant
        Return VB6Variant.ConvertFromType(obj)
    End Operator

    ''' <summary>
    ''' Reads a VB6Image back out of a VB6Variant.
    ''' </summary>
    Public Shared Widening Operator CType(var As VB6Variant) As VB6Image
        Return VB6Variant.ConvertToType(Of VB6Image)(var)
    End Operator

#End Region

End Class

''' <summary>
''' ProgressBar with Single Min, Max and Value laid over .NET's Integer Minimum, Maximum and Value,
''' an Align property, and VB6 mouse, double-click and drag events and geometry in the container's
''' scale.
''' </summary>
Public Class VB6ProgressBar
    Inherits ProgressBar
    Implements IVB6Control

    Public Property Min As Single
        Get
            ' Min reads back as a whole number.
            Return Minimum
        End Get
        Set(value As Single)
            ' CInt rounds halves to even: 2.5 sets Minimum 2 and 3.5 sets 4.
            Minimum = CInt(value)
        End Set
    End Property

    Public Property Max As Single
        Get
            Return Maximum
        End Get
        Set(value As Single)
            ' Max is rounded the same way as Min.
            Maximum = CInt(value)
        End Set
    End Property

    Public Shadows Property Value As Single
        Get
            ' The getter returns a whole number; a fraction that was set is not kept.
            Return MyBase.Value
        End Get
        Set(value As Single)
            ' The value is rounded, then clamped: with Min 0 and Max 100, 150 sets 100, -3 sets 0
            ' and 49.6 sets 50, where ProgressBar.Value itself would throw
            ' ArgumentOutOfRangeException for the first two.
            MyBase.Value = Math.Max(Minimum, Math.Min(Maximum, CInt(value)))
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Align As VBRUN.AlignConstants
        Get
            ' Both directions go to VB6Utils.AlignGet and AlignSet with the bar itself.
            Return VB6Utils.AlignGet(Me)
        End Get
        Set(value As VBRUN.AlignConstants)
            VB6Utils.AlignSet(Me, value)
        End Set
    End Property

#Region "VB6 control members"

    ''' <summary>
    ''' Index within its control array, from VB6Utils.GetControlIndex.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Index As Short Implements IVB6Component.Index
        Get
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

    Private ReadOnly Property IVB6Component_Parent As Object Implements IVB6Component.Parent
        Get
            ' The form holding the bar, through any nesting.
            Return FindForm()
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Container As Object Implements IVB6Control.Container
        Get
            Return MyBase.Parent
        End Get
        Set(value As Object)
            ' A value that is no Control throws InvalidCastException.
            MyBase.Parent = CType(value, Control)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property hWnd As Integer
        Get
            Return VB6Utils.GetControlHandle(Me)
        End Get
    End Property

    ''' <summary>
    ''' Kept in the weak table and shown through the form's ToolTip.
    ''' </summary>
    <DefaultValue(""), Category("Misc")>
    Public Property ToolTipText As String
        Get
            Return VB6ControlSupport.GetToolTipText(Me)
        End Get
        Set(value As String)
            VB6ControlSupport.SetToolTipText(Me, value)
        End Set
    End Property

    <DefaultValue(0), Category("Misc")>
    Public Property HelpContextID As Integer

    <DefaultValue(VB6AppearanceConstants.ThreeD), Category("Appearance")>
    Public Property Appearance As VB6AppearanceConstants = VB6AppearanceConstants.ThreeD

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
            ' Points, from SizeInPoints.
            Return Font.SizeInPoints
        End Get
        Set(value As Single)
            Font = VB6Support.FontChangeSize6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontBold As Boolean
        Get
            Return Font.Bold
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeBold6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontItalic As Boolean
        Get
            Return Font.Italic
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeItalic6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontUnderline As Boolean
        Get
            Return Font.Underline
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeStyle6(Font, FontStyle.Underline, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontStrikethru As Boolean
        Get
            Return Font.Strikeout
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeStyle6(Font, FontStyle.Strikeout, value)
        End Set
    End Property

    Public Sub SetFocus()
        ' SetFocus is Focus under its VB6 name.
        Focus()
    End Sub

    Public Sub ZOrder(Optional position As Integer = 0)
        ' 0 to the front, anything else to the back.
        If position = 0 Then BringToFront() Else SendToBack()
    End Sub

    ''' <summary>Position and size in the container's scale (twips unless it sets another ScaleMode).</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Left As Single
        Get
            ' Left in the container's scale, as a position.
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

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Width As Single
        Get
            Return VB6ControlSupport.FromPixels(Me, MyBase.Width, True, True)
        End Get
        Set(value As Single)
            ' Width in the container's scale, rounded to whole pixels when set.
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

    Public Sub Move(left As Single, Optional top As Object = Nothing, Optional width As Object = Nothing, Optional height As Object = Nothing)
        ' Only the arguments that are passed are applied, Left first.
        Me.Left = left
        If top IsNot Nothing Then Me.Top = CSng(top)
        If width IsNot Nothing Then Me.Width = CSng(width)
        If height IsNot Nothing Then Me.Height = CSng(height)
    End Sub

    Public Shadows Event MouseDown As VB6MouseEventHandler
    Public Shadows Event MouseMove As VB6MouseEventHandler
    Public Shadows Event MouseUp As VB6MouseEventHandler

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        VB6ControlSupport.RaiseMouse(Me, "MouseDown", e)
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' Mouse coordinates are in the container's scale, measured from the bar's corner.
        VB6ControlSupport.RaiseMouse(Me, "MouseMove", e)
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        VB6ControlSupport.RaiseMouse(Me, "MouseUp", e)
    End Sub


    Public Event DblClick As VB6EventHandler

    Protected Overrides Sub OnDoubleClick(e As EventArgs)
        MyBase.OnDoubleClick(e)
        ' DblClick goes out unless VB6Utils.TakeIgnoredEvent takes it.
        If Not VB6Utils.TakeIgnoredEvent("DblClick") Then VB6EventDispatcher.Raise(Me, "DblClick")
    End Sub

    Public Shadows Event DragDrop As VB6DragDropEventHandler
    Public Shadows Event DragOver As VB6DragOverEventHandler

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DragIcon As Image

    <DefaultValue(VBRUN.DragModeConstants.vbManual)>
    Public Property DragMode As VBRUN.DragModeConstants

    ''' <summary>VB6 Drag: vbBeginDrag starts dragging the control, which is the Source of the DragDrop where it is dropped.</summary>
    Public Sub Drag(Optional action As Integer = 1)
        ' A drag of the bar starts only for vbBeginDrag.
        VB6ControlSupport.Drag(Me, action)
    End Sub

    Protected Overrides Sub OnDragDrop(e As DragEventArgs)
        MyBase.OnDragDrop(e)
        ' The VB6 DragDrop names the dragged control as Source.
        VB6ControlSupport.RaiseDragDrop(Me, e)
    End Sub

    Protected Overrides Sub OnDragOver(e As DragEventArgs)
        MyBase.OnDragOver(e)
        ' VB6 drags get the Move effect and a DragOver.
        VB6ControlSupport.RaiseDragOver(Me, e)
    End Sub

    Public Shared Widening Operator CType(obj As VB6ProgressBar) As VB6Variant
        Return VB6Variant.ConvertFromType(obj)
    End Operator

    ''' <summary>
    ''' Reads a VB6ProgressBar back out of a VB6Variant.
    ''' </summary>
    Public Shared Widening Operator CType(var As VB6Variant) As VB6ProgressBar
        Return VB6Variant.ConvertToType(Of VB6ProgressBar)(var)
    End Operator

#End Region

End Class

''' <summary>
''' HScrollBar with VB6 Min, Max, LargeChange and Value as Short, Max being the highest value the
''' thumb reaches, a Change event on every value change and Scroll while the thumb is dragged, plus
''' the common VB6 key, mouse, Validate and drag events and geometry.
''' </summary>
Public Class VB6HScrollBar
    Inherits HScrollBar
    Implements IVB6Control

    ''' <summary>VB6 Min/Max: Max is the value at the end of the bar (.NET's Maximum less LargeChange).</summary>
    Public Property Min As Short
        Get
            Return CShort(Minimum)
        End Get
        Set(value As Short)
            ' Min is Minimum; a Max kept below the old Min stays as it was.
            Minimum = value
        End Set
    End Property

    ''' <summary>VB6 lets Max go below Min (the bar then runs backwards); .NET can't, so that Max is kept here and the bar stays at Min.</summary>
    Private _maxBelowMin As Short?

    Public Property Max As Short
        Get
            ' A .NET scroll bar stops at Maximum - LargeChange + 1, which is the VB6 Max: Maximum
            ' 109 with LargeChange 10 reads 100; a kept below-Min Max is returned as it was set.
            Return If(_maxBelowMin, CShort(Maximum - LargeChange + 1))
        End Get
        Set(value As Short)
            ' A Max below Min is kept as set; any other value clears the kept one.
            _maxBelowMin = If(value < Minimum, value, New Short?())
            ' Maximum is never put below Minimum: with Min 0 and LargeChange 10, Max 100 gives
            ' Maximum 109, and Max -5 gives Maximum 9, so the only reachable value is 0 while Max
            ' reads -5.
            Maximum = Math.Max(CInt(value), Minimum) + LargeChange - 1
        End Set
    End Property

    Public Shadows Property LargeChange As Short
        Get
            ' LargeChange as a Short, read from the base.
            Return CShort(MyBase.LargeChange)
        End Get
        Set(value As Short)
            ' The VB6 Max is read with the old LargeChange before it changes, then Maximum is
            ' rebuilt around it: Maximum 109 with LargeChange 10 is Max 100, and LargeChange 20
            ' then gives Maximum 119, still Max 100.
            Dim vbMax As Integer = Maximum - MyBase.LargeChange + 1
            MyBase.LargeChange = value
            Maximum = vbMax + value - 1
        End Set
    End Property

    Public Shadows Property Value As Short
        Get
            ' The current value as a Short.
            Return CShort(MyBase.Value)
        End Get
        Set(value As Short)
            ' Clamped to the .NET bounds Minimum and Maximum, so an out-of-range Value sets the
            ' nearest bound rather than throwing ArgumentOutOfRangeException.
            MyBase.Value = Math.Max(Minimum, Math.Min(Maximum, CInt(value)))
        End Set
    End Property

    ''' <summary>
    ''' Change and Scroll are raised directly with RaiseEvent, not through a dispatcher.
    ''' </summary>
    Public Event Change As VB6EventHandler
    Public Shadows Event Scroll As VB6EventHandler

    Protected Overrides Sub OnValueChanged(e As EventArgs)
        MyBase.OnValueChanged(e)
        ' Change follows every value change, from the user or from code setting Value.
        RaiseEvent Change()
    End Sub

    Protected Overrides Sub OnScroll(se As ScrollEventArgs)
        MyBase.OnScroll(se)
        ' Scroll goes out only for ThumbTrack, while the thumb is dragged; arrow and track clicks
        ' raise Change alone.
        If se.Type = ScrollEventType.ThumbTrack Then RaiseEvent Scroll()
    End Sub

#Region "VB6 control members"

    ''' <summary>
    ''' Index within its control array, from VB6Utils.GetControlIndex.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Index As Short Implements IVB6Component.Index
        Get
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

    Private ReadOnly Property IVB6Component_Parent As Object Implements IVB6Component.Parent
        Get
            ' The form holding the bar, through any nesting.
            Return FindForm()
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Container As Object Implements IVB6Control.Container
        Get
            Return MyBase.Parent
        End Get
        Set(value As Object)
            ' A value that is no Control throws InvalidCastException.
            MyBase.Parent = CType(value, Control)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property hWnd As Integer
        Get
            Return VB6Utils.GetControlHandle(Me)
        End Get
    End Property

    ''' <summary>
    ''' Kept in the weak table and shown through the form's ToolTip.
    ''' </summary>
    <DefaultValue(""), Category("Misc")>
    Public Property ToolTipText As String
        Get
            Return VB6ControlSupport.GetToolTipText(Me)
        End Get
        Set(value As String)
            VB6ControlSupport.SetToolTipText(Me, value)
        End Set
    End Property

    <DefaultValue(0), Category("Misc")>
    Public Property HelpContextID As Integer

    <DefaultValue(VB6AppearanceConstants.ThreeD), Category("Appearance")>
    Public Property Appearance As VB6AppearanceConstants = VB6AppearanceConstants.ThreeD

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
            ' Points, from SizeInPoints.
            Return Font.SizeInPoints
        End Get
        Set(value As Single)
            Font = VB6Support.FontChangeSize6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontBold As Boolean
        Get
            Return Font.Bold
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeBold6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontItalic As Boolean
        Get
            Return Font.Italic
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeItalic6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontUnderline As Boolean
        Get
            Return Font.Underline
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeStyle6(Font, FontStyle.Underline, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontStrikethru As Boolean
        Get
            Return Font.Strikeout
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeStyle6(Font, FontStyle.Strikeout, value)
        End Set
    End Property

    Public Sub SetFocus()
        ' SetFocus is Focus under its VB6 name.
        Focus()
    End Sub

    Public Sub ZOrder(Optional position As Integer = 0)
        ' 0 to the front, anything else to the back.
        If position = 0 Then BringToFront() Else SendToBack()
    End Sub

    ''' <summary>Position and size in the container's scale (twips unless it sets another ScaleMode).</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Left As Single
        Get
            ' Left in the container's scale, as a position.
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

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Width As Single
        Get
            Return VB6ControlSupport.FromPixels(Me, MyBase.Width, True, True)
        End Get
        Set(value As Single)
            ' Width in the container's scale, rounded to whole pixels when set.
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

    Public Sub Move(left As Single, Optional top As Object = Nothing, Optional width As Object = Nothing, Optional height As Object = Nothing)
        ' Only the arguments that are passed are applied, Left first.
        Me.Left = left
        If top IsNot Nothing Then Me.Top = CSng(top)
        If width IsNot Nothing Then Me.Width = CSng(width)
        If height IsNot Nothing Then Me.Height = CSng(height)
    End Sub

    Public Shadows Event KeyDown As VB6KeyEventHandler
    Public Shadows Event KeyPress As VB6KeyPressEventHandler
    Public Shadows Event KeyUp As VB6KeyEventHandler

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        ' The base KeyDown runs first, so the bar may already have moved before the VB6 KeyDown
        ' sees the key.
        VB6ControlSupport.RaiseKey(Me, "KeyDown", e)
    End Sub

    Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
        MyBase.OnKeyUp(e)
        VB6ControlSupport.RaiseKey(Me, "KeyUp", e)
    End Sub

    Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        ' A KeyAscii of 0 after the dispatch drops the character.
        VB6ControlSupport.RaiseKeyPress(Me, e)
    End Sub

    Public Shadows Event MouseDown As VB6MouseEventHandler
    Public Shadows Event MouseMove As VB6MouseEventHandler
    Public Shadows Event MouseUp As VB6MouseEventHandler

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        VB6ControlSupport.RaiseMouse(Me, "MouseDown", e)
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' Mouse coordinates are in the container's scale, measured from the bar's corner.
        VB6ControlSupport.RaiseMouse(Me, "MouseMove", e)
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        VB6ControlSupport.RaiseMouse(Me, "MouseUp", e)
    End Sub


    Public Event Validate As VB6CancelEventHandler

    Protected Overrides Sub OnValidating(e As CancelEventArgs)
        MyBase.OnValidating(e)
        ' The same CancelEventArgs goes to DispatchValidate.
        If Not VB6Utils.TakeIgnoredEvent("Validate") Then VB6Utils.DispatchValidate(Me, e)
    End Sub

    Public Shadows Event DragDrop As VB6DragDropEventHandler
    Public Shadows Event DragOver As VB6DragOverEventHandler

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DragIcon As Image

    <DefaultValue(VBRUN.DragModeConstants.vbManual)>
    Public Property DragMode As VBRUN.DragModeConstants

    ''' <summary>VB6 Drag: vbBeginDrag starts dragging the control, which is the Source of the DragDrop where it is dropped.</summary>
    Public Sub Drag(Optional action As Integer = 1)
        ' A drag of the bar starts only for vbBeginDrag.
        VB6ControlSupport.Drag(Me, action)
    End Sub

    Protected Overrides Sub OnDragDrop(e As DragEventArgs)
        MyBase.OnDragDrop(e)
        ' The VB6 DragDrop names the dragged control as Source.
        VB6ControlSupport.RaiseDragDrop(Me, e)
    End Sub

    Protected Overrides Sub OnDragOver(e As DragEventArgs)
        MyBase.OnDragOver(e)
        ' VB6 drags get the Move effect and a DragOver.
        VB6ControlSupport.RaiseDragOver(Me, e)
    End Sub

    Public Shared Widening Operator CType(obj As VB6HScrollBar) As VB6Variant
        Return VB6Variant.ConvertFromType(obj)
    End Operator

    ''' <summary>
    ''' Reads a VB6HScrollBar back out of a VB6Variant.
    ''' </summary>
    Public Shared Widening Operator CType(var As VB6Variant) As VB6HScrollBar
        Return VB6Variant.ConvertToType(Of VB6HScrollBar)(var)
    End Operator

#End Region

End Class

''' <summary>
''' VScrollBar with the same VB6 Min, Max, LargeChange, Value, Change and Scroll as VB6HScrollBar,
''' except that Max keeps no value below Min and a Value moved by a Min change raises no Change,
''' plus the common VB6 events and geometry.
''' </summary>
Public Class VB6VScrollBar
    Inherits VScrollBar
    Implements IVB6Control

    ''' <summary>VB6 Min/Max: Max is the value at the end of the bar (.NET's Maximum less LargeChange).</summary>
    Public Property Min As Short
        Get
            Return CShort(Minimum)
        End Get
        Set(value As Short)
            ' A Value that the new Min moves raises no Change, as on Windows (Mono's Minimum raises ValueChanged).
            _minChanging = True
            ' Try and Finally clear _minChanging even when Minimum throws, so later value changes
            ' still raise Change.
            Try
                Minimum = value
            Finally
                _minChanging = False
            End Try
        End Set
    End Property

    ''' <summary>
    ''' True only while the Min setter assigns Minimum; OnValueChanged reads it.
    ''' </summary>
    Private _minChanging As Boolean

    Public Property Max As Short
        Get
            ' Maximum 109 with LargeChange 10 reads Max 100, the highest value the thumb reaches.
            Return CShort(Maximum - LargeChange + 1)
        End Get
        Set(value As Short)
            ' Max 100 with LargeChange 10 sets Maximum 109; a Max below Min is not kept apart as
            ' VB6HScrollBar does.
            Maximum = CInt(value) + LargeChange - 1
        End Set
    End Property

    Public Shadows Property LargeChange As Short
        Get
            Return CShort(MyBase.LargeChange)
        End Get
        Set(value As Short)
            ' The VB6 Max is read before LargeChange changes, so it stays the same: Maximum 109
            ' with LargeChange 10 becomes 119 with LargeChange 20.
            Dim vbMax As Integer = Maximum - MyBase.LargeChange + 1
            MyBase.LargeChange = value
            Maximum = vbMax + value - 1
        End Set
    End Property

    Public Shadows Property Value As Short
        Get
            Return CShort(MyBase.Value)
        End Get
        Set(value As Short)
            ' Clamped to Minimum and Maximum, so an out-of-range value sets the nearest bound
            ' instead of throwing.
            MyBase.Value = Math.Max(Minimum, Math.Min(Maximum, CInt(value)))
        End Set
    End Property

    Public Event Change As VB6EventHandler
    Public Shadows Event Scroll As VB6EventHandler

    Protected Overrides Sub OnValueChanged(e As EventArgs)
        MyBase.OnValueChanged(e)
        ' A value moved by Min raises no Change; one from Value or from the user does.
        If Not _minChanging Then RaiseEvent Change()
    End Sub

    Protected Overrides Sub OnScroll(se As ScrollEventArgs)
        MyBase.OnScroll(se)
        ' Scroll goes out only while the thumb is dragged.
        If se.Type = ScrollEventType.ThumbTrack Then RaiseEvent Scroll()
    End Sub

#Region "VB6 control members"

    ''' <summary>
    ''' Index within its control array, from VB6Utils.GetControlIndex.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Index As Short Implements IVB6Component.Index
        Get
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

    Private ReadOnly Property IVB6Component_Parent As Object Implements IVB6Component.Parent
        Get
            ' The form holding the bar, through any nesting.
            Return FindForm()
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Container As Object Implements IVB6Control.Container
        Get
            Return MyBase.Parent
        End Get
        Set(value As Object)
            ' A value that is no Control throws InvalidCastException.
            MyBase.Parent = CType(value, Control)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property hWnd As Integer
        Get
            Return VB6Utils.GetControlHandle(Me)
        End Get
    End Property

    ''' <summary>
    ''' Kept in the weak table and shown through the form's ToolTip.
    ''' </summary>
    <DefaultValue(""), Category("Misc")>
    Public Property ToolTipText As String
        Get
            Return VB6ControlSupport.GetToolTipText(Me)
        End Get
        Set(value As String)
            VB6ControlSupport.SetToolTipText(Me, value)
        End Set
    End Property

    <DefaultValue(0), Category("Misc")>
    Public Property HelpContextID As Integer

    <DefaultValue(VB6AppearanceConstants.ThreeD), Category("Appearance")>
    Public Property Appearance As VB6AppearanceConstants = VB6AppearanceConstants.ThreeD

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
            ' Points, from SizeInPoints.
            Return Font.SizeInPoints
        End Get
        Set(value As Single)
            Font = VB6Support.FontChangeSize6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontBold As Boolean
        Get
            Return Font.Bold
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeBold6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontItalic As Boolean
        Get
            Return Font.Italic
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeItalic6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontUnderline As Boolean
        Get
            Return Font.Underline
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeStyle6(Font, FontStyle.Underline, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontStrikethru As Boolean
        Get
            Return Font.Strikeout
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeStyle6(Font, FontStyle.Strikeout, value)
        End Set
    End Property

    Public Sub SetFocus()
        ' SetFocus is Focus under its VB6 name.
        Focus()
    End Sub

    Public Sub ZOrder(Optional position As Integer = 0)
        ' 0 to the front, anything else to the back.
        If position = 0 Then BringToFront() Else SendToBack()
    End Sub

    ''' <summary>Position and size in the container's scale (twips unless it sets another ScaleMode).</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Left As Single
        Get
            ' Top and Left in the container's scale, as positions.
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

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Width As Single
        Get
            Return VB6ControlSupport.FromPixels(Me, MyBase.Width, True, True)
        End Get
        Set(value As Single)
            ' Width in the container's scale, rounded to whole pixels when set.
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

    Public Sub Move(left As Single, Optional top As Object = Nothing, Optional width As Object = Nothing, Optional height As Object = Nothing)
        ' Only the arguments that are passed are applied, Left first.
        Me.Left = left
        If top IsNot Nothing Then Me.Top = CSng(top)
        If width IsNot Nothing Then Me.Width = CSng(width)
        If height IsNot Nothing Then Me.Height = CSng(height)
    End Sub

    Public Shadows Event KeyDown As VB6KeyEventHandler
    Public Shadows Event KeyPress As VB6KeyPressEventHandler
    Public Shadows Event KeyUp As VB6KeyEventHandler

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        ' The base KeyDown runs first; a KeyCode of 0 after the dispatch marks the key handled.
        VB6ControlSupport.RaiseKey(Me, "KeyDown", e)
    End Sub

    Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
        MyBase.OnKeyUp(e)
        VB6ControlSupport.RaiseKey(Me, "KeyUp", e)
    End Sub

    Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        ' A KeyAscii of 0 after the dispatch drops the character.
        VB6ControlSupport.RaiseKeyPress(Me, e)
    End Sub

    Public Shadows Event MouseDown As VB6MouseEventHandler
    Public Shadows Event MouseMove As VB6MouseEventHandler
    Public Shadows Event MouseUp As VB6MouseEventHandler

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        VB6ControlSupport.RaiseMouse(Me, "MouseDown", e)
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' Mouse coordinates are in the container's scale, measured from the bar's corner.
        VB6ControlSupport.RaiseMouse(Me, "MouseMove", e)
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        VB6ControlSupport.RaiseMouse(Me, "MouseUp", e)
    End Sub


    Public Event Validate As VB6CancelEventHandler

    Protected Overrides Sub OnValidating(e As CancelEventArgs)
        MyBase.OnValidating(e)
        ' The same CancelEventArgs goes to DispatchValidate.
        If Not VB6Utils.TakeIgnoredEvent("Validate") Then VB6Utils.DispatchValidate(Me, e)
    End Sub

    Public Shadows Event DragDrop As VB6DragDropEventHandler
    Public Shadows Event DragOver As VB6DragOverEventHandler

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DragIcon As Image

    <DefaultValue(VBRUN.DragModeConstants.vbManual)>
    Public Property DragMode As VBRUN.DragModeConstants

    ''' <summary>VB6 Drag: vbBeginDrag starts dragging the control, which is the Source of the DragDrop where it is dropped.</summary>
    Public Sub Drag(Optional action As Integer = 1)
        ' A drag of the bar starts only for vbBeginDrag.
        VB6ControlSupport.Drag(Me, action)
    End Sub

    Protected Overrides Sub OnDragDrop(e As DragEventArgs)
        MyBase.OnDragDrop(e)
        ' The VB6 DragDrop names the dragged control as Source.
        VB6ControlSupport.RaiseDragDrop(Me, e)
    End Sub

    Protected Overrides Sub OnDragOver(e As DragEventArgs)
        MyBase.OnDragOver(e)
        ' VB6 drags get the Move effect and a DragOver.
        VB6ControlSupport.RaiseDragOver(Me, e)
    End Sub

    Public Shared Widening Operator CType(obj As VB6VScrollBar) As VB6Variant
        Return VB6Variant.ConvertFromType(obj)
    End Operator

    ''' <summary>
    ''' Reads a VB6VScrollBar back out of a VB6Variant.
    ''' </summary>
    Public Shared Widening Operator CType(var As VB6Variant) As VB6VScrollBar
        Return VB6Variant.ConvertToType(Of VB6VScrollBar)(var)
    End Operator

#End Region

End Class

''' <summary>
''' RichTextBox with the VB6 RichTextBox's Locked, ScrollBars, BorderStyle, TextRTF, selection
''' members, SelColor and OLE drag modes, a Change event, and the common VB6 key, mouse,
''' double-click, Validate and drag events and geometry; the designer's ISupportInitialize calls
''' reach empty methods.
''' </summary>
Public Class VB6RichTextBox
    Inherits RichTextBox
    Implements IVB6Control, ISupportInitialize

    ''' <summary>The designer brackets its settings with BeginInit and EndInit; nothing here waits for them.</summary>
    Private Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    ''' <summary>
    ''' Empty like BeginInit.
    ''' </summary>
    Private Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    Public Event Change As VB6EventHandler

    Protected Overrides Sub OnTextChanged(e As EventArgs)
        MyBase.OnTextChanged(e)
        ' Change follows every TextChanged, including those from TextRTF and SelText.
        RaiseEvent Change()
    End Sub

    <DefaultValue(False)>
    Public Property Locked As Boolean
        Get
            Return [ReadOnly]
        End Get
        Set(value As Boolean)
            ' Locked is ReadOnly under its VB6 name.
            [ReadOnly] = value
        End Set
    End Property

    Public Shadows Property ScrollBars As RichTextLib.ScrollBarsConstants
        Get
            ' Masking with Both keeps only the horizontal and vertical bits, so ForcedBoth reads
            ' as Both.
            Return CType(MyBase.ScrollBars And RichTextBoxScrollBars.Both, RichTextLib.ScrollBarsConstants)
        End Get
        Set(value As RichTextLib.ScrollBarsConstants)
            ' The VB6 number is cast to RichTextBoxScrollBars as it is.
            MyBase.ScrollBars = CType(value, RichTextBoxScrollBars)
        End Set
    End Property

    Public Shadows Property BorderStyle As RichTextLib.BorderStyleConstants
        Get
            ' Only None reads rtfNoBorder; any other border reads rtfFixedSingle.
            Return If(MyBase.BorderStyle = Windows.Forms.BorderStyle.None, RichTextLib.BorderStyleConstants.rtfNoBorder, RichTextLib.BorderStyleConstants.rtfFixedSingle)
        End Get
        Set(value As RichTextLib.BorderStyleConstants)
            ' Any value but rtfNoBorder gives a three-dimensional border.
            MyBase.BorderStyle = If(value = RichTextLib.BorderStyleConstants.rtfNoBorder, Windows.Forms.BorderStyle.None, Windows.Forms.BorderStyle.Fixed3D)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property TextRTF As String
        Get
            ' TextRTF is the whole content as RTF markup; setting it replaces the content and
            ' raises Change.
            Return Rtf
        End Get
        Set(value As String)
            Rtf = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelStart As Integer
        Get
            ' SelStart, SelLength and SelText pass straight to the .NET selection members,
            ' counting characters from 0.
            Return SelectionStart
        End Get
        Set(value As Integer)
            SelectionStart = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelLength As Integer
        Get
            Return SelectionLength
        End Get
        Set(value As Integer)
            SelectionLength = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelText As String
        Get
            Return SelectedText
        End Get
        Set(value As String)
            SelectedText = value
        End Set
    End Property

    ''' <summary>The colour of the selected text (or of what is typed next), as a VB6 colour number.</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelColor As Integer
        Get
            ' SelColor converts through VB6Support.ToOleColor6 and FromOleColor6 to and from
            ' SelectionColor.
            Return VB6Support.ToOleColor6(SelectionColor)
        End Get
        Set(value As Integer)
            SelectionColor = VB6Support.FromOleColor6(value)
        End Set
    End Property

    <DefaultValue(VBRUN.OLEDragConstants.vbOLEDragManual)>
    Public Property OLEDragMode As VBRUN.OLEDragConstants

    ''' <summary>
    ''' _oleDropMode holds the VB6 value as set.
    ''' </summary>
    Private _oleDropMode As VBRUN.OLEDropConstants

    ''' <summary>Automatic: text dropped on the box goes in by itself.</summary>
    <DefaultValue(VBRUN.OLEDropConstants.vbOLEDropNone)>
    Public Property OLEDropMode As VBRUN.OLEDropConstants
        Get
            Return _oleDropMode
        End Get
        Set(value As VBRUN.OLEDropConstants)
            _oleDropMode = value
            ' Only vbOLEDropAutomatic turns EnableAutoDragDrop on; any other mode turns it off,
            ' even after Automatic.
            EnableAutoDragDrop = value = VBRUN.OLEDropConstants.vbOLEDropAutomatic
        End Set
    End Property

#Region "VB6 control members"

    ''' <summary>
    ''' Index within its control array, from VB6Utils.GetControlIndex.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Index As Short Implements IVB6Component.Index
        Get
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

    Private ReadOnly Property IVB6Component_Parent As Object Implements IVB6Component.Parent
        Get
            ' The form holding the box, through any nesting.
            Return FindForm()
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Container As Object Implements IVB6Control.Container
        Get
            Return MyBase.Parent
        End Get
        Set(value As Object)
            ' A value that is no Control throws InvalidCastException.
            MyBase.Parent = CType(value, Control)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property hWnd As Integer
        Get
            Return VB6Utils.GetControlHandle(Me)
        End Get
    End Property

    ''' <summary>
    ''' Kept in the weak table and shown through the form's ToolTip.
    ''' </summary>
    <DefaultValue(""), Category("Misc")>
    Public Property ToolTipText As String
        Get
            Return VB6ControlSupport.GetToolTipText(Me)
        End Get
        Set(value As String)
            VB6ControlSupport.SetToolTipText(Me, value)
        End Set
    End Property

    <DefaultValue(0), Category("Misc")>
    Public Property HelpContextID As Integer

    <DefaultValue(VB6AppearanceConstants.ThreeD), Category("Appearance")>
    Public Property Appearance As VB6AppearanceConstants = VB6AppearanceConstants.ThreeD

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontName As String
        Get
            Return Font.Name
        End Get
        Set(value As String)
            ' Changes the Font of the whole box through VB6Support.
            Font = VB6Support.FontChangeName6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontSize As Single
        Get
            ' Points, from SizeInPoints.
            Return Font.SizeInPoints
        End Get
        Set(value As Single)
            Font = VB6Support.FontChangeSize6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontBold As Boolean
        Get
            Return Font.Bold
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeBold6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontItalic As Boolean
        Get
            Return Font.Italic
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeItalic6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontUnderline As Boolean
        Get
            Return Font.Underline
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeStyle6(Font, FontStyle.Underline, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontStrikethru As Boolean
        Get
            Return Font.Strikeout
        End Get
        Set(value As Boolean)
            Font = VB6Support.FontChangeStyle6(Font, FontStyle.Strikeout, value)
        End Set
    End Property

    Public Sub SetFocus()
        ' SetFocus is Focus under its VB6 name.
        Focus()
    End Sub

    Public Sub ZOrder(Optional position As Integer = 0)
        ' 0 to the front, anything else to the back.
        If position = 0 Then BringToFront() Else SendToBack()
    End Sub

    ''' <summary>Position and size in the container's scale (twips unless it sets another ScaleMode).</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Left As Single
        Get
            ' Left in the container's scale, as a position.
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

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Width As Single
        Get
            Return VB6ControlSupport.FromPixels(Me, MyBase.Width, True, True)
        End Get
        Set(value As Single)
            ' Width in the container's scale, rounded to whole pixels when set.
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

    Public Sub Move(left As Single, Optional top As Object = Nothing, Optional width As Object = Nothing, Optional height As Object = Nothing)
        ' Only the arguments that are passed are applied, Left first.
        Me.Left = left
        If top IsNot Nothing Then Me.Top = CSng(top)
        If width IsNot Nothing Then Me.Width = CSng(width)
        If height IsNot Nothing Then Me.Height = CSng(height)
    End Sub

    Public Shadows Event KeyDown As VB6KeyEventHandler
    Public Shadows Event KeyPress As VB6KeyPressEventHandler
    Public Shadows Event KeyUp As VB6KeyEventHandler

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        ' The base KeyDown runs first; a KeyCode of 0 after the dispatch marks the key handled.
        VB6ControlSupport.RaiseKey(Me, "KeyDown", e)
    End Sub

    Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
        MyBase.OnKeyUp(e)
        VB6ControlSupport.RaiseKey(Me, "KeyUp", e)
    End Sub

    Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        ' A KeyAscii of 0 after the dispatch keeps the character out of the text; a changed code
        ' inserts the new character.
        VB6ControlSupport.RaiseKeyPress(Me, e)
    End Sub

    Public Shadows Event MouseDown As VB6MouseEventHandler
    Public Shadows Event MouseMove As VB6MouseEventHandler
    Public Shadows Event MouseUp As VB6MouseEventHandler

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        VB6ControlSupport.RaiseMouse(Me, "MouseDown", e)
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' Mouse coordinates are in the container's scale, measured from the box's corner.
        VB6ControlSupport.RaiseMouse(Me, "MouseMove", e)
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        VB6ControlSupport.RaiseMouse(Me, "MouseUp", e)
    End Sub


    Public Event DblClick As VB6EventHandler

    Protected Overrides Sub OnDoubleClick(e As EventArgs)
        MyBase.OnDoubleClick(e)
        ' DblClick goes out unless VB6Utils.TakeIgnoredEvent takes it.
        If Not VB6Utils.TakeIgnoredEvent("DblClick") Then VB6EventDispatcher.Raise(Me, "DblClick")
    End Sub

    Public Event Validate As VB6CancelEventHandler

    Protected Overrides Sub OnValidating(e As CancelEventArgs)
        MyBase.OnValidating(e)
        ' The same CancelEventArgs goes to DispatchValidate.
        If Not VB6Utils.TakeIgnoredEvent("Validate") Then VB6Utils.DispatchValidate(Me, e)
    End Sub

    Public Shadows Event DragDrop As VB6DragDropEventHandler
    Public Shadows Event DragOver As VB6DragOverEventHandler

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DragIcon As Image

    <DefaultValue(VBRUN.DragModeConstants.vbManual)>
    Public Property DragMode As VBRUN.DragModeConstants

    ''' <summary>VB6 Drag: vbBeginDrag starts dragging the control, which is the Source of the DragDrop where it is dropped.</summary>
    Public Sub Drag(Optional action As Integer = 1)
        ' A drag of the box starts only for vbBeginDrag.
        VB6ControlSupport.Drag(Me, action)
    End Sub

    Protected Overrides Sub OnDragDrop(e As DragEventArgs)
        MyBase.OnDragDrop(e)
        ' The VB6 DragDrop names the dragged control as Source.
        VB6ControlSupport.RaiseDragDrop(Me, e)
    End Sub

    Protected Overrides Sub OnDragOver(e As DragEventArgs)
        MyBase.OnDragOver(e)
        ' VB6 drags get the Move effect and a DragOver.
        VB6ControlSupport.RaiseDragOver(Me, e)
    End Sub

    Public Shared Widening Operator CType(obj As VB6RichTextBox) As VB6Variant
        Return VB6Variant.ConvertFromType(obj)
    End Operator

    ''' <summary>
    ''' Reads a VB6RichTextBox back out of a VB6Variant.
    ''' </summary>
    Public Shared Widening Operator CType(var As VB6Variant) As VB6RichTextBox
        Return VB6Variant.ConvertToType(Of VB6RichTextBox)(var)
    End Operator

#End Region

End Class
