' The VB6 list controls over Windows Forms: ComboBox, ListBox (with check boxes too), and the file, folder and drive
' lists, with VB6's AddItem, List, ListIndex, ItemData and NewIndex, and Click when the selection changes.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports VBLibrary.Events


''' <summary>
''' VB6 ComboBox over the Windows Forms ComboBox: every entry added through AddItem is an Entry that
''' pairs its text with its ItemData, and NewIndex records where the last one landed. Selection
''' changes raise the VB6 Click, text edits raise Change and the mouse wheel raises Scroll. Position
''' and size are read and written in the container's scale through VB6ControlSupport, which also
''' passes on key, mouse and drag events by name.
''' </summary>
Public Class VB6ComboBox
    Inherits ComboBox
    Implements IVB6Control

    ''' <summary>An entry of the list: its text and its ItemData.</summary>
    Private NotInheritable Class Entry
        ''' <summary>
        ''' Shown text; ToString returns it, so it is both what the list displays and what List
        ''' reads.
        ''' </summary>
        Public Text As String
        ''' <summary>
        ''' The VB6 ItemData number; 0 until ItemData is set.
        ''' </summary>
        Public Data As Integer

        ''' <summary>
        ''' Windows Forms shows an item by its ToString, so overriding it lets an Entry display as
        ''' its plain text.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    ''' <summary>
    ''' Position of the entry last added; -1 before any AddItem and again after RemoveItem or Clear,
    ''' since those can shift positions.
    ''' </summary>
    Private _newIndex As Integer = -1

    ''' <summary>VB6 AddItem: at the end, or at index (0-based); NewIndex tells where it went (in a sorted list too).</summary>
    Public Sub AddItem(item As String, Optional index As Integer = -1)
        ' Nothing becomes "", so an Entry's ToString never returns Nothing.
        Dim e As New Entry With {.Text = If(item, "")}
        If index < 0 Then
            ' Items.Add returns the position the entry took, which in a sorted list is its sorted
            ' place rather than the end.
            _newIndex = Items.Add(e)
        Else
            ' Items.Insert throws ArgumentOutOfRangeException for an index below 0 or past
            ' ListCount.
            Items.Insert(index, e)
            ' The position is read back rather than taken from index; IndexOf finds this very
            ' Entry by reference, since Entry does not override Equals, so an earlier entry with
            ' the same text is not mistaken for it.
            _newIndex = Items.IndexOf(e)
        End If
    End Sub

    Public Sub RemoveItem(index As Integer)
        ' Items.RemoveAt throws ArgumentOutOfRangeException for a bad index, before NewIndex is
        ' reset.
        Items.RemoveAt(index)
        _newIndex = -1
    End Sub

    Public Sub Clear()
        ' Empties the list and forgets NewIndex; any ItemData goes with its entries.
        Items.Clear()
        _newIndex = -1
    End Sub

    ''' <summary>
    ''' The Visible value the program last set, kept apart from the base Visible.
    ''' </summary>
    Private _visible As Boolean = True

    ''' <summary>VB6 Visible: what the program set, also while its container (a tab page not shown) is hidden.</summary>
    Public Shadows Property Visible As Boolean
        Get
            ' Returns the stored value because the base Visible reads False whenever a parent,
            ' such as a tab page not shown, is hidden.
            Return _visible
        End Get
        Set(value As Boolean)
            _visible = value
            ' The control itself follows; a change made straight to the base Visible leaves
            ' _visible as it was.
            MyBase.Visible = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property NewIndex As Integer
        Get
            ' -1 until AddItem has run since the last RemoveItem or Clear.
            Return _newIndex
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property ListCount As Integer
        Get
            ' Counts every item, Entry or not.
            Return Items.Count
        End Get
    End Property

    ''' <summary>The text of an entry ("" past the end, as VB6).</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property List(index As Integer) As String
        Get
            ' Out of range gives "" instead of an error, e.g. with ListCount 3 both List(3) and
            ' List(-1) are "".
            If index < 0 OrElse index >= Items.Count Then Return ""
            ' An item that is not an Entry shows its own ToString.
            Return Items(index).ToString()
        End Get
        Set(value As String)
            ' The setter has no range check, so an index outside the list throws from Items; an
            ' existing Entry keeps its ItemData.
            Dim e = TryCast(Items(index), Entry)
            ' A non-Entry item is replaced by a new Entry whose ItemData starts at 0.
            If e Is Nothing Then e = New Entry()
            e.Text = If(value, "")
            ' The entry is written back into Items so the control takes up the changed text.
            Items(index) = e
        End Set
    End Property

    ''' <summary>The number kept with an entry.</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ItemData(index As Integer) As Integer
        Get
            Dim e = TryCast(Items(index), Entry)
            ' Items that are not Entry objects report 0; an index outside the list throws.
            Return If(e Is Nothing, 0, e.Data)
        End Get
        Set(value As Integer)
            Dim e = TryCast(Items(index), Entry)
            If e Is Nothing Then
                ' A plain item is turned into an Entry with the same text and put in its place, so
                ' later reads of ItemData find the number.
                e = New Entry With {.Text = Items(index).ToString()}
                Items(index) = e
            End If
            ' The number is set on the stored object; the shown text does not change, so nothing
            ' is written back to Items.
            e.Data = value
        End Set
    End Property

    ''' <summary>The list and ItemData that the form had at design time, as the converter wrote them (the forms fill their lists at run time).</summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)>
    Public Property ItemDataValues As String

    ''' <summary>The data format that the form had at design time, as the converter wrote it.</summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)>
    Public Property DataFormatValues As String

    ''' <summary>The selected entry (-1 for none).</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ListIndex As Integer
        Get
            ' -1 when nothing is selected.
            Return SelectedIndex
        End Get
        Set(value As Integer)
            ' A new value raises SelectedIndexChanged and so the VB6 Click; a value outside -1 to
            ' ListCount-1 throws ArgumentOutOfRangeException from SelectedIndex.
            SelectedIndex = value
        End Set
    End Property

    ''' <summary>As in VB6, Click runs when the selection changes, by the user or by the program.</summary>
    Public Shadows Event Click As VB6EventHandler

    Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
        ' The base call first lets .NET handlers see the change before the VB6 Click; when
        ' VB6Utils.TakeIgnoredEvent("Click") returns True this Click is not raised.
        MyBase.OnSelectedIndexChanged(e)
        If Not VB6Utils.TakeIgnoredEvent("Click") Then VB6EventDispatcher.Raise(Me, "Click")
    End Sub

    ''' <summary>VB6 Style: dropdown combo, simple combo or dropdown list.</summary>
    Public Property Style As VBRUN.ComboBoxConstants
        Get
            ' Simple and DropDownList map one to one; any other DropDownStyle reads as
            ' vbComboDropdown.
            Select Case DropDownStyle
                Case ComboBoxStyle.Simple : Return VBRUN.ComboBoxConstants.vbComboSimple
                Case ComboBoxStyle.DropDownList : Return VBRUN.ComboBoxConstants.vbComboDropdownList
                Case Else : Return VBRUN.ComboBoxConstants.vbComboDropdown
            End Select
        End Get
        Set(value As VBRUN.ComboBoxConstants)
            ' Any value other than vbComboSimple or vbComboDropdownList, out-of-range numbers
            ' included, gives ComboBoxStyle.DropDown.
            Select Case value
                Case VBRUN.ComboBoxConstants.vbComboSimple : DropDownStyle = ComboBoxStyle.Simple
                Case VBRUN.ComboBoxConstants.vbComboDropdownList : DropDownStyle = ComboBoxStyle.DropDownList
                Case Else : DropDownStyle = ComboBoxStyle.DropDown
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Read only in OnKeyPress.
    ''' </summary>
    <DefaultValue(False)>
    Public Property Locked As Boolean

    ''' <summary>VB6 Change: the text was edited.</summary>
    Public Event Change As VB6EventHandler

    Protected Overrides Sub OnTextUpdate(e As EventArgs)
        MyBase.OnTextUpdate(e)
        ' Raised directly with RaiseEvent, so unlike Click it is not filtered by TakeIgnoredEvent
        ' or sent through VB6EventDispatcher.
        RaiseEvent Change()
    End Sub

    ''' <summary>VB6 Scroll: the list was scrolled (here, by the mouse wheel over the box).</summary>
    Public Event Scroll As VB6EventHandler

    Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
        MyBase.OnMouseWheel(e)
        ' Raised for every wheel message after the base handling, whether or not the list actually
        ' moved.
        RaiseEvent Scroll()
    End Sub

    Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
        ' Handled is set before the base call so the typed character never reaches the text; only
        ' KeyPress characters are blocked, so picking an entry with the mouse or with arrow keys
        ' still changes the selection.
        If Locked Then e.Handled = True
        MyBase.OnKeyPress(e)
        ' The VB6 KeyPress is still raised when Locked swallowed the key.
        VB6ControlSupport.RaiseKeyPress(Me, e)
    End Sub

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelStart As Integer
        Get
            ' 0-based character position in the edit part.
            Return SelectionStart
        End Get
        Set(value As Integer)
            SelectionStart = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelLength As Integer
        Get
            ' Number of selected characters, starting at SelStart.
            Return SelectionLength
        End Get
        Set(value As Integer)
            SelectionLength = value
        End Set
    End Property

#Region "VB6 control members"

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Index As Short Implements IVB6Component.Index
        Get
            ' The VB6 control-array number, from VB6Utils.GetControlIndex.
            Return VB6Utils.GetControlIndex(Me)
        End Get
    End Property

    Private Property IVB6Component_Name As String Implements IVB6Component.Name
        Get
            ' The VB6 Name is the Windows Forms Name.
            Return Name
        End Get
        Set(value As String)
            Name = value
        End Set
    End Property

    Private ReadOnly Property IVB6Component_Parent As Object Implements IVB6Component.Parent
        Get
            ' Parent is the form, found with FindForm, not the direct container; it is Nothing
            ' while the control is on no form.
            Return FindForm()
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Container As Object Implements IVB6Control.Container
        Get
            ' Container is the direct parent control, which may differ from Parent.
            Return MyBase.Parent
        End Get
        Set(value As Object)
            ' A value that is not a Control raises InvalidCastException; Nothing takes the control
            ' off its container.
            MyBase.Parent = CType(value, Control)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property hWnd As Integer
        Get
            ' Window handle through VB6Utils.GetControlHandle, as an Integer.
            Return VB6Utils.GetControlHandle(Me)
        End Get
    End Property

    <DefaultValue(""), Category("Misc")>
    Public Property ToolTipText As String
        Get
            ' The tooltip text is kept and shown by VB6ControlSupport, not by a field here.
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
            ' A Font cannot be changed, so each font setter builds a new Font from the current one
            ' and assigns it; setting FontName then FontSize makes two new fonts.
            Font = VB6Support.FontChangeName6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontSize As Single
        Get
            ' Reported in points whatever unit the Font was created with.
            Return Font.SizeInPoints
        End Get
        Set(value As Single)
            ' VB6Support.FontChangeSize6 builds the resized Font from the current one.
            Font = VB6Support.FontChangeSize6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontBold As Boolean
        Get
            Return Font.Bold
        End Get
        Set(value As Boolean)
            ' The other style bits of the current Font are left to FontChangeBold6.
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
            ' Underline and Strikethru both go through FontChangeStyle6 with the single FontStyle
            ' flag to turn on or off.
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
        ' The result of Focus is dropped, so nothing is raised when the control cannot take the
        ' focus.
        Focus()
    End Sub

    Public Sub ZOrder(Optional position As Integer = 0)
        ' 0 brings the control to the front of its container; any other number sends it to the
        ' back.
        If position = 0 Then BringToFront() Else SendToBack()
    End Sub

    ''' <summary>Position and size in the container's scale (twips unless it sets another ScaleMode).</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Left As Single
        Get
            ' The first flag picks the horizontal axis and the second marks a size rather than a
            ' position: Left passes (True, False), Top (False, False), Width (True, True), Height
            ' (False, True).
            Return VB6ControlSupport.FromPixels(Me, MyBase.Left, True, False)
        End Get
        Set(value As Single)
            ' ToPixels turns the scale value back into whole pixels before it is assigned.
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
        ' left is always set; each other argument left as Nothing keeps its current value.
        Me.Left = left
        ' CSng converts what was passed, so a numeric string works and a non-number raises; each
        ' property is set on its own, so the control can move and resize in up to four steps.
        If top IsNot Nothing Then Me.Top = CSng(top)
        If width IsNot Nothing Then Me.Width = CSng(width)
        If height IsNot Nothing Then Me.Height = CSng(height)
    End Sub

    ''' <summary>
    ''' Key events with VB6 signatures; VB6ControlSupport raises them by name rather than RaiseEvent
    ''' here.
    ''' </summary>
    Public Shadows Event KeyDown As VB6KeyEventHandler
    Public Shadows Event KeyPress As VB6KeyPressEventHandler
    Public Shadows Event KeyUp As VB6KeyEventHandler

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        ' Base first, then the VB6 KeyDown built from the same KeyEventArgs.
        MyBase.OnKeyDown(e)
        VB6ControlSupport.RaiseKey(Me, "KeyDown", e)
    End Sub

    Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
        ' Same order as KeyDown: .NET handlers, then the VB6 KeyUp.
        MyBase.OnKeyUp(e)
        VB6ControlSupport.RaiseKey(Me, "KeyUp", e)
    End Sub


    ''' <summary>
    ''' Mouse events with VB6 signatures, raised by name through VB6ControlSupport.RaiseMouse.
    ''' </summary>
    Public Shadows Event MouseDown As VB6MouseEventHandler
    Public Shadows Event MouseMove As VB6MouseEventHandler
    Public Shadows Event MouseUp As VB6MouseEventHandler

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' The VB6 MouseDown follows the .NET MouseDown and gets the same MouseEventArgs.
        VB6ControlSupport.RaiseMouse(Me, "MouseDown", e)
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' Raised for every mouse move over the control, after the base handling.
        VB6ControlSupport.RaiseMouse(Me, "MouseMove", e)
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        VB6ControlSupport.RaiseMouse(Me, "MouseUp", e)
    End Sub


    Public Event DblClick As VB6EventHandler

    Protected Overrides Sub OnDoubleClick(e As EventArgs)
        MyBase.OnDoubleClick(e)
        ' A pending ignore taken by TakeIgnoredEvent("DblClick") skips this one DblClick;
        ' otherwise it goes through VB6EventDispatcher by name.
        If Not VB6Utils.TakeIgnoredEvent("DblClick") Then VB6EventDispatcher.Raise(Me, "DblClick")
    End Sub

    ''' <summary>
    ''' Carries a cancel flag so the VB6 handler can keep the focus from leaving.
    ''' </summary>
    Public Event Validate As VB6CancelEventHandler

    Protected Overrides Sub OnValidating(e As CancelEventArgs)
        MyBase.OnValidating(e)
        ' After the .NET Validating handlers, the same CancelEventArgs go to
        ' VB6Utils.DispatchValidate unless a pending "Validate" ignore is taken.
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
        ' The default 1 is the action passed when Drag is called with no argument;
        ' VB6ControlSupport.Drag does the work.
        VB6ControlSupport.Drag(Me, action)
    End Sub

    Protected Overrides Sub OnDragDrop(e As DragEventArgs)
        MyBase.OnDragDrop(e)
        ' The VB6 DragDrop is raised after the .NET one, from the same DragEventArgs.
        VB6ControlSupport.RaiseDragDrop(Me, e)
    End Sub

    Protected Overrides Sub OnDragOver(e As DragEventArgs)
        MyBase.OnDragOver(e)
        ' Likewise for DragOver, once per DragOver message.
        VB6ControlSupport.RaiseDragOver(Me, e)
    End Sub

    Public Shared Widening Operator CType(obj As VB6ComboBox) As VB6Variant
        ' Lets the control be stored in a VB6Variant without a cast.
        Return VB6Variant.ConvertFromType(obj)
    End Operator

    Public Shared Widening Operator CType(var As VB6Variant) As VB6ComboBox
        ' The reverse conversion; VB6Variant.ConvertToType decides what happens when the variant
        ' holds something else.
        Return VB6Variant.ConvertToType(Of VB6ComboBox)(var)
    End Operator

#End Region

End Class

''' <summary>
''' VB6 ListBox over the Windows Forms ListBox, with the same Entry, AddItem, NewIndex, List and
''' ItemData scheme as the combo box; beyond it, Selected and SelCount expose the multiple selection
''' and MultiSelect maps onto SelectionMode.
''' </summary>
Public Class VB6ListBox
    Inherits ListBox
    Implements IVB6Control

    ''' <summary>An entry of the list: its text and its ItemData.</summary>
    Private NotInheritable Class Entry
        ''' <summary>
        ''' Shown text, returned by ToString and so by List.
        ''' </summary>
        Public Text As String
        ''' <summary>
        ''' ItemData value, 0 until set.
        ''' </summary>
        Public Data As Integer

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    ''' <summary>
    ''' Last AddItem position; -1 before any AddItem and after RemoveItem or Clear.
    ''' </summary>
    Private _newIndex As Integer = -1

    ''' <summary>VB6 AddItem: at the end, or at index (0-based); NewIndex tells where it went (in a sorted list too).</summary>
    Public Sub AddItem(item As String, Optional index As Integer = -1)
        ' A Nothing item is kept as "".
        Dim e As New Entry With {.Text = If(item, "")}
        If index < 0 Then
            ' With Sorted set, Items.Add returns the sorted position, so NewIndex tells where the
            ' entry went.
            _newIndex = Items.Add(e)
        Else
            Items.Insert(index, e)
            ' IndexOf matches this Entry by reference, so the real place is found even when
            ' several entries share the text or the list is sorted.
            _newIndex = Items.IndexOf(e)
        End If
    End Sub

    Public Sub RemoveItem(index As Integer)
        ' A bad index throws from RemoveAt before NewIndex is reset.
        Items.RemoveAt(index)
        _newIndex = -1
    End Sub

    Public Sub Clear()
        ' Empties the list together with every ItemData, and resets NewIndex.
        Items.Clear()
        _newIndex = -1
    End Sub

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property NewIndex As Integer
        Get
            Return _newIndex
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property ListCount As Integer
        Get
            ' Counts every item, Entry or not.
            Return Items.Count
        End Get
    End Property

    ''' <summary>The text of an entry ("" past the end, as VB6).</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property List(index As Integer) As String
        Get
            ' Out of range gives "" rather than an error, e.g. List(ListCount) is "".
            If index < 0 OrElse index >= Items.Count Then Return ""
            Return Items(index).ToString()
        End Get
        Set(value As String)
            ' No range check here; an index outside the list throws from Items.
            Dim e = TryCast(Items(index), Entry)
            ' A non-Entry item becomes a new Entry, so its ItemData is 0.
            If e Is Nothing Then e = New Entry()
            e.Text = If(value, "")
            ' Written back so the list takes up the new text; an existing Entry keeps its
            ' ItemData.
            Items(index) = e
        End Set
    End Property

    ''' <summary>The number kept with an entry.</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ItemData(index As Integer) As Integer
        Get
            Dim e = TryCast(Items(index), Entry)
            ' Non-Entry items report 0.
            Return If(e Is Nothing, 0, e.Data)
        End Get
        Set(value As Integer)
            Dim e = TryCast(Items(index), Entry)
            If e Is Nothing Then
                ' A plain item becomes an Entry with the same text so the number has a place to
                ' live.
                e = New Entry With {.Text = Items(index).ToString()}
                Items(index) = e
            End If
            ' Stored on the Entry in the list; the shown text is unchanged, so no write-back is
            ' done.
            e.Data = value
        End Set
    End Property

    ''' <summary>The list and ItemData that the form had at design time, as the converter wrote them (the forms fill their lists at run time).</summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)>
    Public Property ItemDataValues As String

    ''' <summary>The selected entry (-1 for none).</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ListIndex As Integer
        Get
            ' In a multi-select list this is SelectedIndex, the lowest selected index, or -1 for
            ' none.
            Return SelectedIndex
        End Get
        Set(value As Integer)
            ' Raises SelectedIndexChanged, and so Click, when the index changes; out of range
            ' throws ArgumentOutOfRangeException.
            SelectedIndex = value
        End Set
    End Property

    ''' <summary>As in VB6, Click runs when the selection changes, by the user or by the program.</summary>
    Public Shadows Event Click As VB6EventHandler

    Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
        MyBase.OnSelectedIndexChanged(e)
        ' Base handlers first; a pending "Click" ignore taken by VB6Utils.TakeIgnoredEvent skips
        ' this Click.
        If Not VB6Utils.TakeIgnoredEvent("Click") Then VB6EventDispatcher.Raise(Me, "Click")
    End Sub

    ''' <summary>Whether an entry is selected.</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Selected(index As Integer) As Boolean
        Get
            ' True when the entry is among the selected ones; a bad index throws
            ' ArgumentOutOfRangeException.
            Return GetSelected(index)
        End Get
        Set(value As Boolean)
            ' Adds or removes the entry from the selection; with MultiSelect off, selecting one
            ' entry moves the single selection to it.
            SetSelected(index, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property SelCount As Integer
        Get
            ' Number of selected entries, 0 when none.
            Return SelectedIndices.Count
        End Get
    End Property

    Public Property MultiSelect As VBRUN.MultiSelectConstants
        Get
            ' SelectionMode.None reads as vbMultiSelectNone too, since it falls to Case Else.
            Select Case SelectionMode
                Case SelectionMode.MultiSimple : Return VBRUN.MultiSelectConstants.vbMultiSelectSimple
                Case SelectionMode.MultiExtended : Return VBRUN.MultiSelectConstants.vbMultiSelectExtended
                Case Else : Return VBRUN.MultiSelectConstants.vbMultiSelectNone
            End Select
        End Get
        Set(value As VBRUN.MultiSelectConstants)
            Select Case value
                Case VBRUN.MultiSelectConstants.vbMultiSelectSimple : SelectionMode = SelectionMode.MultiSimple
                Case VBRUN.MultiSelectConstants.vbMultiSelectExtended : SelectionMode = SelectionMode.MultiExtended
                ' Any other value, vbMultiSelectNone included, gives SelectionMode.One.
                Case Else : SelectionMode = SelectionMode.One
            End Select
        End Set
    End Property

#Region "VB6 control members"

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Index As Short Implements IVB6Component.Index
        Get
            ' Control-array number from VB6Utils.
            Return VB6Utils.GetControlIndex(Me)
        End Get
    End Property

    Private Property IVB6Component_Name As String Implements IVB6Component.Name
        Get
            ' VB6 Name maps onto the Windows Forms Name.
            Return Name
        End Get
        Set(value As String)
            Name = value
        End Set
    End Property

    Private ReadOnly Property IVB6Component_Parent As Object Implements IVB6Component.Parent
        Get
            ' The form holding the list, Nothing while it is on no form.
            Return FindForm()
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Container As Object Implements IVB6Control.Container
        Get
            ' The direct parent control, which can be a container inside the form.
            Return MyBase.Parent
        End Get
        Set(value As Object)
            ' Only a Control or Nothing is accepted; other values raise InvalidCastException.
            MyBase.Parent = CType(value, Control)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property hWnd As Integer
        Get
            ' Handle as an Integer through VB6Utils.GetControlHandle.
            Return VB6Utils.GetControlHandle(Me)
        End Get
    End Property

    <DefaultValue(""), Category("Misc")>
    Public Property ToolTipText As String
        Get
            ' Kept and shown by VB6ControlSupport.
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
            ' The new Font made from the current one is assigned, since a Font cannot be changed
            ' in place.
            Font = VB6Support.FontChangeName6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontSize As Single
        Get
            ' Size in points.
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
            ' FontChangeBold6 builds a Font that differs only in boldness.
            Font = VB6Support.FontChangeBold6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontItalic As Boolean
        Get
            Return Font.Italic
        End Get
        Set(value As Boolean)
            ' FontChangeItalic6 builds a Font that differs only in italics.
            Font = VB6Support.FontChangeItalic6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontUnderline As Boolean
        Get
            Return Font.Underline
        End Get
        Set(value As Boolean)
            ' Turns the Underline flag on or off through FontChangeStyle6.
            Font = VB6Support.FontChangeStyle6(Font, FontStyle.Underline, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontStrikethru As Boolean
        Get
            Return Font.Strikeout
        End Get
        Set(value As Boolean)
            ' Turns the Strikeout flag on or off through FontChangeStyle6.
            Font = VB6Support.FontChangeStyle6(Font, FontStyle.Strikeout, value)
        End Set
    End Property

    Public Sub SetFocus()
        ' The Boolean returned by Focus is dropped.
        Focus()
    End Sub

    Public Sub ZOrder(Optional position As Integer = 0)
        ' 0 brings the list forward; any other number sends it back.
        If position = 0 Then BringToFront() Else SendToBack()
    End Sub

    ''' <summary>Position and size in the container's scale (twips unless it sets another ScaleMode).</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Left As Single
        Get
            ' Pixels to the container's scale; the flags select the horizontal axis and a
            ' position.
            Return VB6ControlSupport.FromPixels(Me, MyBase.Left, True, False)
        End Get
        Set(value As Single)
            ' Scale to pixels before assigning.
            MyBase.Left = VB6ControlSupport.ToPixels(Me, value, True, False)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Top As Single
        Get
            ' Vertical position: flags (False, False).
            Return VB6ControlSupport.FromPixels(Me, MyBase.Top, False, False)
        End Get
        Set(value As Single)
            MyBase.Top = VB6ControlSupport.ToPixels(Me, value, False, False)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Width As Single
        Get
            ' Horizontal size: flags (True, True).
            Return VB6ControlSupport.FromPixels(Me, MyBase.Width, True, True)
        End Get
        Set(value As Single)
            MyBase.Width = VB6ControlSupport.ToPixels(Me, value, True, True)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Height As Single
        Get
            ' Vertical size: flags (False, True); a ListBox may still round its height to whole
            ' rows.
            Return VB6ControlSupport.FromPixels(Me, MyBase.Height, False, True)
        End Get
        Set(value As Single)
            MyBase.Height = VB6ControlSupport.ToPixels(Me, value, False, True)
        End Set
    End Property

    Public Sub Move(left As Single, Optional top As Object = Nothing, Optional width As Object = Nothing, Optional height As Object = Nothing)
        ' Only left is required; omitted arguments keep the current values.
        Me.Left = left
        ' Each given argument is converted with CSng and set on its own, in the order left, top,
        ' width, height.
        If top IsNot Nothing Then Me.Top = CSng(top)
        If width IsNot Nothing Then Me.Width = CSng(width)
        If height IsNot Nothing Then Me.Height = CSng(height)
    End Sub

    Public Shadows Event KeyDown As VB6KeyEventHandler
    Public Shadows Event KeyPress As VB6KeyPressEventHandler
    Public Shadows Event KeyUp As VB6KeyEventHandler

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        ' .NET KeyDown first, then the VB6 one.
        MyBase.OnKeyDown(e)
        VB6ControlSupport.RaiseKey(Me, "KeyDown", e)
    End Sub

    Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
        ' .NET KeyUp first, then the VB6 one.
        MyBase.OnKeyUp(e)
        VB6ControlSupport.RaiseKey(Me, "KeyUp", e)
    End Sub

    Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        ' There is no Locked here, so every character reaches the list before the VB6 KeyPress.
        VB6ControlSupport.RaiseKeyPress(Me, e)
    End Sub

    Public Shadows Event MouseDown As VB6MouseEventHandler
    Public Shadows Event MouseMove As VB6MouseEventHandler
    Public Shadows Event MouseUp As VB6MouseEventHandler

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        ' Raised after the .NET MouseDown with the same arguments.
        MyBase.OnMouseDown(e)
        VB6ControlSupport.RaiseMouse(Me, "MouseDown", e)
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' Raised after every .NET MouseMove.
        VB6ControlSupport.RaiseMouse(Me, "MouseMove", e)
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        ' Raised after the .NET MouseUp.
        VB6ControlSupport.RaiseMouse(Me, "MouseUp", e)
    End Sub


    Public Event DblClick As VB6EventHandler

    Protected Overrides Sub OnDoubleClick(e As EventArgs)
        MyBase.OnDoubleClick(e)
        ' A pending "DblClick" ignore skips this one; otherwise it is dispatched by name.
        If Not VB6Utils.TakeIgnoredEvent("DblClick") Then VB6EventDispatcher.Raise(Me, "DblClick")
    End Sub

    Public Event Validate As VB6CancelEventHandler

    Protected Overrides Sub OnValidating(e As CancelEventArgs)
        MyBase.OnValidating(e)
        ' Base Validating handlers run first; then the same CancelEventArgs reach DispatchValidate
        ' unless a "Validate" ignore is taken.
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
        ' VB6ControlSupport.Drag carries out the action, 1 when none is given.
        VB6ControlSupport.Drag(Me, action)
    End Sub

    Protected Overrides Sub OnDragDrop(e As DragEventArgs)
        MyBase.OnDragDrop(e)
        ' VB6 DragDrop after the .NET one.
        VB6ControlSupport.RaiseDragDrop(Me, e)
    End Sub

    Protected Overrides Sub OnDragOver(e As DragEventArgs)
        MyBase.OnDragOver(e)
        ' VB6 DragOver after the .NET one.
        VB6ControlSupport.RaiseDragOver(Me, e)
    End Sub

    Public Shared Widening Operator CType(obj As VB6ListBox) As VB6Variant
        ' Widening, so the list goes into a VB6Variant without a cast.
        Return VB6Variant.ConvertFromType(obj)
    End Operator

    Public Shared Widening Operator CType(var As VB6Variant) As VB6ListBox
        ' Back from a VB6Variant through ConvertToType.
        Return VB6Variant.ConvertToType(Of VB6ListBox)(var)
    End Operator

#End Region

End Class

''' <summary>
''' VB6 list box with check boxes over CheckedListBox: entries, AddItem, NewIndex, List and ItemData
''' work as in the plain list box, but Selected reads and sets an entry's check mark while ListIndex
''' stays the single highlighted entry.
''' </summary>
Public Class VB6CheckedListBox
    Inherits CheckedListBox
    Implements IVB6Control

    ''' <summary>An entry of the list: its text and its ItemData.</summary>
    Private NotInheritable Class Entry
        ''' <summary>
        ''' Shown text, returned by ToString.
        ''' </summary>
        Public Text As String
        ''' <summary>
        ''' ItemData value, 0 until set.
        ''' </summary>
        Public Data As Integer

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    ''' <summary>
    ''' Last AddItem position, -1 before any AddItem and after RemoveItem or Clear.
    ''' </summary>
    Private _newIndex As Integer = -1

    ''' <summary>VB6 AddItem: at the end, or at index (0-based); NewIndex tells where it went (in a sorted list too).</summary>
    Public Sub AddItem(item As String, Optional index As Integer = -1)
        ' A Nothing item becomes "".
        Dim e As New Entry With {.Text = If(item, "")}
        If index < 0 Then
            ' Items.Add returns the real position, sorted or not.
            _newIndex = Items.Add(e)
        Else
            Items.Insert(index, e)
            ' Found by reference, since Entry keeps the default Equals, so duplicates of the text
            ' are told apart.
            _newIndex = Items.IndexOf(e)
        End If
    End Sub

    Public Sub RemoveItem(index As Integer)
        ' A bad index throws from RemoveAt; NewIndex is then not reset.
        Items.RemoveAt(index)
        _newIndex = -1
    End Sub

    Public Sub Clear()
        ' Items.Clear drops entries, their ItemData and their check marks together.
        Items.Clear()
        _newIndex = -1
    End Sub

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property NewIndex As Integer
        Get
            Return _newIndex
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property ListCount As Integer
        Get
            ' Counts every item.
            Return Items.Count
        End Get
    End Property

    ''' <summary>The text of an entry ("" past the end, as VB6).</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property List(index As Integer) As String
        Get
            ' Out of range gives "", as in the other lists.
            If index < 0 OrElse index >= Items.Count Then Return ""
            Return Items(index).ToString()
        End Get
        Set(value As String)
            ' No range check; a bad index throws from Items.
            Dim e = TryCast(Items(index), Entry)
            ' A non-Entry item is replaced, so its ItemData starts at 0.
            If e Is Nothing Then e = New Entry()
            e.Text = If(value, "")
            ' Written back so the list shows the new text; replacing an item this way may not keep
            ' its check mark, which is held by position in CheckedListBox.
            Items(index) = e
        End Set
    End Property

    ''' <summary>The number kept with an entry.</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ItemData(index As Integer) As Integer
        Get
            Dim e = TryCast(Items(index), Entry)
            ' 0 for items that are not Entry objects.
            Return If(e Is Nothing, 0, e.Data)
        End Get
        Set(value As Integer)
            Dim e = TryCast(Items(index), Entry)
            If e Is Nothing Then
                ' Plain item turned into an Entry with the same text.
                e = New Entry With {.Text = Items(index).ToString()}
                Items(index) = e
            End If
            ' Stored on the Entry; no write-back is needed since the text is the same.
            e.Data = value
        End Set
    End Property

    ''' <summary>The selected entry (-1 for none).</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ListIndex As Integer
        Get
            ' The highlighted entry, which is separate from the checked ones.
            Return SelectedIndex
        End Get
        Set(value As Integer)
            ' Out of range throws ArgumentOutOfRangeException; a change raises Click through
            ' OnSelectedIndexChanged.
            SelectedIndex = value
        End Set
    End Property

    ''' <summary>As in VB6, Click runs when the selection changes, by the user or by the program.</summary>
    Public Shadows Event Click As VB6EventHandler

    Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
        MyBase.OnSelectedIndexChanged(e)
        ' Only a change of highlighted entry raises Click; checking or unchecking a box does not
        ' pass through here.
        If Not VB6Utils.TakeIgnoredEvent("Click") Then VB6EventDispatcher.Raise(Me, "Click")
    End Sub

    ''' <summary>Whether an entry is checked (VB6 list box with check boxes).</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Selected(index As Integer) As Boolean
        Get
            ' Checked state, not selection; a bad index throws ArgumentOutOfRangeException.
            Return GetItemChecked(index)
        End Get
        Set(value As Boolean)
            ' Sets the check mark only, without raising Click.
            SetItemChecked(index, value)
        End Set
    End Property

#Region "VB6 control members"

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Index As Short Implements IVB6Component.Index
        Get
            ' Control-array number from VB6Utils.
            Return VB6Utils.GetControlIndex(Me)
        End Get
    End Property

    Private Property IVB6Component_Name As String Implements IVB6Component.Name
        Get
            ' VB6 Name is the Windows Forms Name.
            Return Name
        End Get
        Set(value As String)
            Name = value
        End Set
    End Property

    Private ReadOnly Property IVB6Component_Parent As Object Implements IVB6Component.Parent
        Get
            ' The form, through FindForm.
            Return FindForm()
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Container As Object Implements IVB6Control.Container
        Get
            ' The direct parent control.
            Return MyBase.Parent
        End Get
        Set(value As Object)
            ' Non-Control values raise InvalidCastException.
            MyBase.Parent = CType(value, Control)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property hWnd As Integer
        Get
            ' Handle through VB6Utils.GetControlHandle.
            Return VB6Utils.GetControlHandle(Me)
        End Get
    End Property

    <DefaultValue(""), Category("Misc")>
    Public Property ToolTipText As String
        Get
            ' Kept by VB6ControlSupport.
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
            ' Replaces the Font with a new one carrying the name.
            Font = VB6Support.FontChangeName6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontSize As Single
        Get
            Return Font.SizeInPoints
        End Get
        Set(value As Single)
            ' Replaces the Font with a new one of this point size.
            Font = VB6Support.FontChangeSize6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontBold As Boolean
        Get
            Return Font.Bold
        End Get
        Set(value As Boolean)
            ' New Font with bold on or off.
            Font = VB6Support.FontChangeBold6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontItalic As Boolean
        Get
            Return Font.Italic
        End Get
        Set(value As Boolean)
            ' New Font with italics on or off.
            Font = VB6Support.FontChangeItalic6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontUnderline As Boolean
        Get
            Return Font.Underline
        End Get
        Set(value As Boolean)
            ' Underline flag set or cleared through FontChangeStyle6.
            Font = VB6Support.FontChangeStyle6(Font, FontStyle.Underline, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontStrikethru As Boolean
        Get
            Return Font.Strikeout
        End Get
        Set(value As Boolean)
            ' Strikeout flag set or cleared through FontChangeStyle6.
            Font = VB6Support.FontChangeStyle6(Font, FontStyle.Strikeout, value)
        End Set
    End Property

    Public Sub SetFocus()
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
            ' Horizontal position, container scale.
            Return VB6ControlSupport.FromPixels(Me, MyBase.Left, True, False)
        End Get
        Set(value As Single)
            MyBase.Left = VB6ControlSupport.ToPixels(Me, value, True, False)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Top As Single
        Get
            ' Vertical position, container scale.
            Return VB6ControlSupport.FromPixels(Me, MyBase.Top, False, False)
        End Get
        Set(value As Single)
            MyBase.Top = VB6ControlSupport.ToPixels(Me, value, False, False)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Width As Single
        Get
            ' Width, container scale.
            Return VB6ControlSupport.FromPixels(Me, MyBase.Width, True, True)
        End Get
        Set(value As Single)
            MyBase.Width = VB6ControlSupport.ToPixels(Me, value, True, True)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Height As Single
        Get
            ' Height, container scale.
            Return VB6ControlSupport.FromPixels(Me, MyBase.Height, False, True)
        End Get
        Set(value As Single)
            MyBase.Height = VB6ControlSupport.ToPixels(Me, value, False, True)
        End Set
    End Property

    Public Sub Move(left As Single, Optional top As Object = Nothing, Optional width As Object = Nothing, Optional height As Object = Nothing)
        ' left always; the others only when given, each converted with CSng.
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
        ' VB6 KeyDown after the base.
        VB6ControlSupport.RaiseKey(Me, "KeyDown", e)
    End Sub

    Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
        MyBase.OnKeyUp(e)
        ' VB6 KeyUp after the base.
        VB6ControlSupport.RaiseKey(Me, "KeyUp", e)
    End Sub

    Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        ' The space bar toggles the check mark in the base handling before the VB6 KeyPress sees
        ' the key.
        VB6ControlSupport.RaiseKeyPress(Me, e)
    End Sub

    Public Shadows Event MouseDown As VB6MouseEventHandler
    Public Shadows Event MouseMove As VB6MouseEventHandler
    Public Shadows Event MouseUp As VB6MouseEventHandler

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' VB6 MouseDown after the base, so a click on a box has already been handled by the base.
        VB6ControlSupport.RaiseMouse(Me, "MouseDown", e)
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' VB6 MouseMove after the base.
        VB6ControlSupport.RaiseMouse(Me, "MouseMove", e)
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        ' VB6 MouseUp after the base.
        VB6ControlSupport.RaiseMouse(Me, "MouseUp", e)
    End Sub


    Public Event DblClick As VB6EventHandler

    Protected Overrides Sub OnDoubleClick(e As EventArgs)
        MyBase.OnDoubleClick(e)
        ' Skipped once when a "DblClick" ignore is pending.
        If Not VB6Utils.TakeIgnoredEvent("DblClick") Then VB6EventDispatcher.Raise(Me, "DblClick")
    End Sub

    Public Event Validate As VB6CancelEventHandler

    Protected Overrides Sub OnValidating(e As CancelEventArgs)
        MyBase.OnValidating(e)
        ' Base handlers, then DispatchValidate with the same arguments unless a "Validate" ignore
        ' is taken.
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
        ' Passed to VB6ControlSupport.Drag.
        VB6ControlSupport.Drag(Me, action)
    End Sub

    Protected Overrides Sub OnDragDrop(e As DragEventArgs)
        MyBase.OnDragDrop(e)
        ' VB6 DragDrop after the base.
        VB6ControlSupport.RaiseDragDrop(Me, e)
    End Sub

    Protected Overrides Sub OnDragOver(e As DragEventArgs)
        MyBase.OnDragOver(e)
        ' VB6 DragOver after the base.
        VB6ControlSupport.RaiseDragOver(Me, e)
    End Sub

    Public Shared Widening Operator CType(obj As VB6CheckedListBox) As VB6Variant
        ' Into a VB6Variant without a cast.
        Return VB6Variant.ConvertFromType(obj)
    End Operator

    Public Shared Widening Operator CType(var As VB6Variant) As VB6CheckedListBox
        ' Out of a VB6Variant through ConvertToType.
        Return VB6Variant.ConvertToType(Of VB6CheckedListBox)(var)
    End Operator

#End Region

End Class

''' <summary>
''' VB6 FileListBox over ListBox: the list holds the names of the files in Path that match Pattern,
''' rebuilt by Refill whenever Path, Pattern or System is set or Refresh is called. Items are plain
''' strings, FileName reads and picks one, and the usual VB6 control members follow.
''' </summary>
Public Class VB6FileListBox
    Inherits ListBox
    Implements IVB6Control, ISupportInitialize

    ''' <summary>The designer brackets its settings with BeginInit and EndInit; nothing here waits for them.</summary>
    Private Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    ''' <summary>
    ''' Empty, so settings from the designer apply at once; each Path or Pattern set refills
    ''' straight away.
    ''' </summary>
    Private Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    ''' <summary>
    ''' The process's current folder at the moment the control is created.
    ''' </summary>
    Private _path As String = IO.Directory.GetCurrentDirectory()
    ''' <summary>
    ''' Several patterns may be joined with ";"; Refill searches each.
    ''' </summary>
    Private _pattern As String = "*.*"

    ''' <summary>The folder whose files the list shows.</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Path As String
        Get
            Return _path
        End Get
        Set(value As String)
            ' NativePath adjusts the text before it is stored; every set refills, even with the
            ' same folder, and a folder that does not exist just leaves the list empty.
            _path = VB6Support.NativePath(value)
            Refill()
        End Set
    End Property

    <DefaultValue("*.*")>
    Public Property Pattern As String
        Get
            Return _pattern
        End Get
        Set(value As String)
            ' Nothing or "" falls back to "*.*".
            _pattern = If(String.IsNullOrEmpty(value), "*.*", value)
            Refill()
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FileName As String
        Get
            ' Name of the selected file, without the folder; "" when none is selected.
            Return If(SelectedItem Is Nothing, "", SelectedItem.ToString())
        End Get
        Set(value As String)
            ' IndexOf compares strings exactly, case included, so "A.TXT" does not find "a.txt"; a
            ' name not in the list gives -1, which clears the selection.
            SelectedIndex = Items.IndexOf(value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property ListCount As Integer
        Get
            ' Number of file names shown.
            Return Items.Count
        End Get
    End Property

    ''' <summary>Whether an entry is selected.</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Selected(index As Integer) As Boolean
        Get
            ' A bad index throws ArgumentOutOfRangeException.
            Return GetSelected(index)
        End Get
        Set(value As Boolean)
            ' With SelectionMode.None the base raises an error rather than selecting.
            SetSelected(index, value)
        End Set
    End Property

    ''' <summary>
    ''' False by default, so system files are left out.
    ''' </summary>
    Private _system As Boolean

    ''' <summary>Whether the list shows the files marked as system files too.</summary>
    <DefaultValue(False)>
    Public Property System As Boolean
        Get
            Return _system
        End Get
        Set(value As Boolean)
            _system = value
            ' Refills so the change shows at once.
            Refill()
        End Set
    End Property

    Public Shadows Sub Refresh()
        ' Reads the folder again before repainting, so files added or deleted since show up.
        Refill()
        MyBase.Refresh()
    End Sub

    Private Sub Refill()
        ' Cleared first, so in design mode or for a missing folder the list ends empty rather than
        ' stale.
        Items.Clear()
        If VB6Utils.IsDesignMode OrElse Not IO.Directory.Exists(_path) Then Return
        Dim names As New List(Of String)()
        ' "*.txt; *.log" runs two searches, "*.txt" and "*.log", after trimming each piece.
        For Each p In _pattern.Split(";"c)
            For Each f In IO.Directory.GetFiles(_path, p.Trim())
                ' Reads each file's attributes; with System off any file carrying the System
                ' attribute is skipped.
                If Not _system AndAlso (IO.File.GetAttributes(f) And IO.FileAttributes.System) <> 0 Then Continue For
                ' Only the name is kept, not the folder.
                names.Add(IO.Path.GetFileName(f))
            Next
        Next
        ' Sorted ignoring case; Distinct then keeps one copy of a file matched by two patterns,
        ' e.g. a.txt under "*.txt;a*".
        names.Sort(StringComparer.OrdinalIgnoreCase)
        Items.AddRange(names.Distinct().ToArray())
    End Sub

#Region "VB6 control members"

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Index As Short Implements IVB6Component.Index
        Get
            ' Control-array number from VB6Utils.
            Return VB6Utils.GetControlIndex(Me)
        End Get
    End Property

    Private Property IVB6Component_Name As String Implements IVB6Component.Name
        Get
            ' VB6 Name is the Windows Forms Name.
            Return Name
        End Get
        Set(value As String)
            Name = value
        End Set
    End Property

    Private ReadOnly Property IVB6Component_Parent As Object Implements IVB6Component.Parent
        Get
            ' The form, through FindForm.
            Return FindForm()
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Container As Object Implements IVB6Control.Container
        Get
            ' The direct parent control.
            Return MyBase.Parent
        End Get
        Set(value As Object)
            ' Non-Control values raise InvalidCastException.
            MyBase.Parent = CType(value, Control)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property hWnd As Integer
        Get
            ' Handle through VB6Utils.
            Return VB6Utils.GetControlHandle(Me)
        End Get
    End Property

    <DefaultValue(""), Category("Misc")>
    Public Property ToolTipText As String
        Get
            ' Kept by VB6ControlSupport.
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
            ' New Font with the name; the list is not refilled.
            Font = VB6Support.FontChangeName6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontSize As Single
        Get
            Return Font.SizeInPoints
        End Get
        Set(value As Single)
            ' New Font with the size.
            Font = VB6Support.FontChangeSize6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontBold As Boolean
        Get
            Return Font.Bold
        End Get
        Set(value As Boolean)
            ' New Font, bold on or off.
            Font = VB6Support.FontChangeBold6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontItalic As Boolean
        Get
            Return Font.Italic
        End Get
        Set(value As Boolean)
            ' New Font, italics on or off.
            Font = VB6Support.FontChangeItalic6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontUnderline As Boolean
        Get
            Return Font.Underline
        End Get
        Set(value As Boolean)
            ' Underline through FontChangeStyle6.
            Font = VB6Support.FontChangeStyle6(Font, FontStyle.Underline, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontStrikethru As Boolean
        Get
            Return Font.Strikeout
        End Get
        Set(value As Boolean)
            ' Strikeout through FontChangeStyle6.
            Font = VB6Support.FontChangeStyle6(Font, FontStyle.Strikeout, value)
        End Set
    End Property

    Public Sub SetFocus()
        ' Focus's result is dropped.
        Focus()
    End Sub

    Public Sub ZOrder(Optional position As Integer = 0)
        ' 0 front, other values back.
        If position = 0 Then BringToFront() Else SendToBack()
    End Sub

    ''' <summary>Position and size in the container's scale (twips unless it sets another ScaleMode).</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Left As Single
        Get
            ' Pixels to container scale, horizontal position.
            Return VB6ControlSupport.FromPixels(Me, MyBase.Left, True, False)
        End Get
        Set(value As Single)
            MyBase.Left = VB6ControlSupport.ToPixels(Me, value, True, False)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Top As Single
        Get
            ' Vertical position.
            Return VB6ControlSupport.FromPixels(Me, MyBase.Top, False, False)
        End Get
        Set(value As Single)
            MyBase.Top = VB6ControlSupport.ToPixels(Me, value, False, False)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Width As Single
        Get
            ' Width.
            Return VB6ControlSupport.FromPixels(Me, MyBase.Width, True, True)
        End Get
        Set(value As Single)
            MyBase.Width = VB6ControlSupport.ToPixels(Me, value, True, True)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Height As Single
        Get
            ' Height.
            Return VB6ControlSupport.FromPixels(Me, MyBase.Height, False, True)
        End Get
        Set(value As Single)
            MyBase.Height = VB6ControlSupport.ToPixels(Me, value, False, True)
        End Set
    End Property

    Public Sub Move(left As Single, Optional top As Object = Nothing, Optional width As Object = Nothing, Optional height As Object = Nothing)
        ' Only left is required; the others are converted and set when given.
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
        ' VB6 KeyDown after the base.
        VB6ControlSupport.RaiseKey(Me, "KeyDown", e)
    End Sub

    Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
        MyBase.OnKeyUp(e)
        ' VB6 KeyUp after the base.
        VB6ControlSupport.RaiseKey(Me, "KeyUp", e)
    End Sub

    Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        ' VB6 KeyPress after the base.
        VB6ControlSupport.RaiseKeyPress(Me, e)
    End Sub

    Public Shadows Event MouseDown As VB6MouseEventHandler
    Public Shadows Event MouseMove As VB6MouseEventHandler
    Public Shadows Event MouseUp As VB6MouseEventHandler

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' VB6 MouseDown after the base.
        VB6ControlSupport.RaiseMouse(Me, "MouseDown", e)
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' VB6 MouseMove after the base.
        VB6ControlSupport.RaiseMouse(Me, "MouseMove", e)
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        ' VB6 MouseUp after the base.
        VB6ControlSupport.RaiseMouse(Me, "MouseUp", e)
    End Sub


    Public Event DblClick As VB6EventHandler

    Protected Overrides Sub OnDoubleClick(e As EventArgs)
        MyBase.OnDoubleClick(e)
        ' A pending "DblClick" ignore skips this one.
        If Not VB6Utils.TakeIgnoredEvent("DblClick") Then VB6EventDispatcher.Raise(Me, "DblClick")
    End Sub

    Public Event Validate As VB6CancelEventHandler

    Protected Overrides Sub OnValidating(e As CancelEventArgs)
        MyBase.OnValidating(e)
        ' Base Validating first, then DispatchValidate unless a "Validate" ignore is taken.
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
        ' VB6ControlSupport.Drag does the work.
        VB6ControlSupport.Drag(Me, action)
    End Sub

    Protected Overrides Sub OnDragDrop(e As DragEventArgs)
        MyBase.OnDragDrop(e)
        ' VB6 DragDrop after the base.
        VB6ControlSupport.RaiseDragDrop(Me, e)
    End Sub

    Protected Overrides Sub OnDragOver(e As DragEventArgs)
        MyBase.OnDragOver(e)
        ' VB6 DragOver after the base.
        VB6ControlSupport.RaiseDragOver(Me, e)
    End Sub

    Public Shared Widening Operator CType(obj As VB6FileListBox) As VB6Variant
        ' Into a VB6Variant.
        Return VB6Variant.ConvertFromType(obj)
    End Operator

    Public Shared Widening Operator CType(var As VB6Variant) As VB6FileListBox
        ' Out of a VB6Variant.
        Return VB6Variant.ConvertToType(Of VB6FileListBox)(var)
    End Operator

#End Region

End Class

''' <summary>
''' VB6 DirListBox over ListBox: the list holds the names of the subfolders of Path, sorted ignoring
''' case, and a double click on one makes it the new Path. Every Path set refills the list and
''' raises Change, so moving down a level comes down to one Path set.
''' </summary>
Public Class VB6DirListBox
    Inherits ListBox
    Implements IVB6Control, ISupportInitialize

    ''' <summary>The designer brackets its settings with BeginInit and EndInit; nothing here waits for them.</summary>
    Private Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    ''' <summary>
    ''' Empty, so a Path set by the designer refills at once.
    ''' </summary>
    Private Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    ''' <summary>
    ''' The process's current folder when the control is created; the list stays empty until Path is
    ''' set, since only the setter calls Refill.
    ''' </summary>
    Private _path As String = IO.Directory.GetCurrentDirectory()

    ''' <summary>The folder shown; the list holds its subfolders.</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Path As String
        Get
            Return _path
        End Get
        Set(value As String)
            ' NativePath adjusts the text before it is stored.
            _path = VB6Support.NativePath(value)
            ' Refilled on every set, even with the same folder; a missing folder leaves the list
            ' empty.
            Refill()
            ' Change is raised after the refill and even when the folder does not exist, so
            ' handlers see the new Path and the new list.
            RaiseEvent Change()
        End Set
    End Property

    Public Event Change As VB6EventHandler

    Private Sub Refill()
        ' Cleared first, so design mode or a missing folder give an empty list.
        Items.Clear()
        If VB6Utils.IsDesignMode OrElse Not IO.Directory.Exists(_path) Then Return
        ' Only the last part of each subfolder path is kept, e.g. "Docs" for a full path ending in
        ' Docs, and the names are ordered ignoring case.
        Dim dirs = IO.Directory.GetDirectories(_path).Select(Function(d) IO.Path.GetFileName(d)).OrderBy(Function(d) d, StringComparer.OrdinalIgnoreCase).ToArray()
        Items.AddRange(dirs)
    End Sub

    Protected Overrides Sub OnDoubleClick(e As EventArgs)
        ' Path is set before the base handling, so .NET DoubleClick handlers already see the new
        ' folder; the refill clears the list, so the chosen name is no longer selected afterwards.
        If SelectedItem IsNot Nothing Then Path = IO.Path.Combine(_path, SelectedItem.ToString())
        MyBase.OnDoubleClick(e)
    End Sub

#Region "VB6 control members"

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Index As Short Implements IVB6Component.Index
        Get
            ' Control-array number from VB6Utils.
            Return VB6Utils.GetControlIndex(Me)
        End Get
    End Property

    Private Property IVB6Component_Name As String Implements IVB6Component.Name
        Get
            ' VB6 Name is the Windows Forms Name.
            Return Name
        End Get
        Set(value As String)
            Name = value
        End Set
    End Property

    Private ReadOnly Property IVB6Component_Parent As Object Implements IVB6Component.Parent
        Get
            ' The form, through FindForm.
            Return FindForm()
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Container As Object Implements IVB6Control.Container
        Get
            ' The direct parent control.
            Return MyBase.Parent
        End Get
        Set(value As Object)
            ' Non-Control values raise InvalidCastException.
            MyBase.Parent = CType(value, Control)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property hWnd As Integer
        Get
            ' Handle through VB6Utils.
            Return VB6Utils.GetControlHandle(Me)
        End Get
    End Property

    <DefaultValue(""), Category("Misc")>
    Public Property ToolTipText As String
        Get
            ' Kept by VB6ControlSupport.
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
            ' New Font with the name.
            Font = VB6Support.FontChangeName6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontSize As Single
        Get
            Return Font.SizeInPoints
        End Get
        Set(value As Single)
            ' New Font with the size.
            Font = VB6Support.FontChangeSize6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontBold As Boolean
        Get
            Return Font.Bold
        End Get
        Set(value As Boolean)
            ' New Font, bold on or off.
            Font = VB6Support.FontChangeBold6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontItalic As Boolean
        Get
            Return Font.Italic
        End Get
        Set(value As Boolean)
            ' New Font, italics on or off.
            Font = VB6Support.FontChangeItalic6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontUnderline As Boolean
        Get
            Return Font.Underline
        End Get
        Set(value As Boolean)
            ' Underline through FontChangeStyle6.
            Font = VB6Support.FontChangeStyle6(Font, FontStyle.Underline, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontStrikethru As Boolean
        Get
            Return Font.Strikeout
        End Get
        Set(value As Boolean)
            ' Strikeout through FontChangeStyle6.
            Font = VB6Support.FontChangeStyle6(Font, FontStyle.Strikeout, value)
        End Set
    End Property

    Public Sub SetFocus()
        ' Focus's result is dropped.
        Focus()
    End Sub

    Public Sub ZOrder(Optional position As Integer = 0)
        ' 0 front, other values back.
        If position = 0 Then BringToFront() Else SendToBack()
    End Sub

    ''' <summary>Position and size in the container's scale (twips unless it sets another ScaleMode).</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Left As Single
        Get
            ' Horizontal position in container scale.
            Return VB6ControlSupport.FromPixels(Me, MyBase.Left, True, False)
        End Get
        Set(value As Single)
            MyBase.Left = VB6ControlSupport.ToPixels(Me, value, True, False)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Top As Single
        Get
            ' Vertical position.
            Return VB6ControlSupport.FromPixels(Me, MyBase.Top, False, False)
        End Get
        Set(value As Single)
            MyBase.Top = VB6ControlSupport.ToPixels(Me, value, False, False)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Width As Single
        Get
            ' Width.
            Return VB6ControlSupport.FromPixels(Me, MyBase.Width, True, True)
        End Get
        Set(value As Single)
            MyBase.Width = VB6ControlSupport.ToPixels(Me, value, True, True)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Height As Single
        Get
            ' Height.
            Return VB6ControlSupport.FromPixels(Me, MyBase.Height, False, True)
        End Get
        Set(value As Single)
            MyBase.Height = VB6ControlSupport.ToPixels(Me, value, False, True)
        End Set
    End Property

    Public Sub Move(left As Single, Optional top As Object = Nothing, Optional width As Object = Nothing, Optional height As Object = Nothing)
        ' left always; the rest when given.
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
        ' VB6 KeyDown after the base.
        VB6ControlSupport.RaiseKey(Me, "KeyDown", e)
    End Sub

    Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
        MyBase.OnKeyUp(e)
        ' VB6 KeyUp after the base.
        VB6ControlSupport.RaiseKey(Me, "KeyUp", e)
    End Sub

    Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        ' VB6 KeyPress after the base.
        VB6ControlSupport.RaiseKeyPress(Me, e)
    End Sub

    Public Shadows Event MouseDown As VB6MouseEventHandler
    Public Shadows Event MouseMove As VB6MouseEventHandler
    Public Shadows Event MouseUp As VB6MouseEventHandler

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' VB6 MouseDown after the base.
        VB6ControlSupport.RaiseMouse(Me, "MouseDown", e)
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' VB6 MouseMove after the base.
        VB6ControlSupport.RaiseMouse(Me, "MouseMove", e)
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        ' VB6 MouseUp after the base.
        VB6ControlSupport.RaiseMouse(Me, "MouseUp", e)
    End Sub


    Public Event Validate As VB6CancelEventHandler

    Protected Overrides Sub OnValidating(e As CancelEventArgs)
        MyBase.OnValidating(e)
        ' Base Validating first, then DispatchValidate unless a "Validate" ignore is taken.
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
        ' VB6ControlSupport.Drag does the work.
        VB6ControlSupport.Drag(Me, action)
    End Sub

    Protected Overrides Sub OnDragDrop(e As DragEventArgs)
        MyBase.OnDragDrop(e)
        ' VB6 DragDrop after the base.
        VB6ControlSupport.RaiseDragDrop(Me, e)
    End Sub

    Protected Overrides Sub OnDragOver(e As DragEventArgs)
        MyBase.OnDragOver(e)
        ' VB6 DragOver after the base.
        VB6ControlSupport.RaiseDragOver(Me, e)
    End Sub

    Public Shared Widening Operator CType(obj As VB6DirListBox) As VB6Variant
        ' Into a VB6Variant.
        Return VB6Variant.ConvertFromType(obj)
    End Operator

    Public Shared Widening Operator CType(var As VB6Variant) As VB6DirListBox
        ' Out of a VB6Variant.
        Return VB6Variant.ConvertToType(Of VB6DirListBox)(var)
    End Operator

#End Region

End Class

''' <summary>
''' VB6 DriveListBox over ComboBox: the constructor fills a drop-down list with the root name of
''' each drive once, Drive reads and picks the chosen one, and each selection change raises Change.
''' </summary>
Public Class VB6DriveListBox
    Inherits ComboBox
    Implements IVB6Control, ISupportInitialize

    ''' <summary>The designer brackets its settings with BeginInit and EndInit; nothing here waits for them.</summary>
    Private Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    ''' <summary>
    ''' Empty; the drive list does not wait for initialisation.
    ''' </summary>
    Private Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    Public Sub New()
        MyBase.New()
        ' DropDownList keeps the user from typing a drive that is not listed.
        DropDownStyle = ComboBoxStyle.DropDownList
        ' In design mode no drives are read, so the designer shows an empty box.
        If Not VB6Utils.IsDesignMode Then
            ' Read once here; drives that appear later are not added, and drives that are not
            ' ready are listed too.
            For Each d In IO.DriveInfo.GetDrives()
                ' DriveInfo.Name is the root, such as "C:\" with its separator.
                Items.Add(d.Name)
            Next
        End If
    End Sub

    ''' <summary>The drive chosen.</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Drive As String
        Get
            ' The chosen root name, or "" when none is chosen.
            Return If(SelectedItem Is Nothing, "", SelectedItem.ToString())
        End Get
        Set(value As String)
            ' Exact string match, so "C:" without the separator does not find "C:\" and gives -1,
            ' which clears the choice.
            SelectedIndex = Items.IndexOf(value)
        End Set
    End Property

    Public Event Change As VB6EventHandler

    Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
        MyBase.OnSelectedIndexChanged(e)
        ' Raised directly on every selection change, whether made by the user or through Drive,
        ' and not filtered by TakeIgnoredEvent.
        RaiseEvent Change()
    End Sub

#Region "VB6 control members"

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Index As Short Implements IVB6Component.Index
        Get
            ' Control-array number from VB6Utils.
            Return VB6Utils.GetControlIndex(Me)
        End Get
    End Property

    Private Property IVB6Component_Name As String Implements IVB6Component.Name
        Get
            ' VB6 Name is the Windows Forms Name.
            Return Name
        End Get
        Set(value As String)
            Name = value
        End Set
    End Property

    Private ReadOnly Property IVB6Component_Parent As Object Implements IVB6Component.Parent
        Get
            ' The form, through FindForm.
            Return FindForm()
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Container As Object Implements IVB6Control.Container
        Get
            ' The direct parent control.
            Return MyBase.Parent
        End Get
        Set(value As Object)
            ' Non-Control values raise InvalidCastException.
            MyBase.Parent = CType(value, Control)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property hWnd As Integer
        Get
            ' Handle through VB6Utils.
            Return VB6Utils.GetControlHandle(Me)
        End Get
    End Property

    <DefaultValue(""), Category("Misc")>
    Public Property ToolTipText As String
        Get
            ' Kept by VB6ControlSupport.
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
            ' New Font with the name.
            Font = VB6Support.FontChangeName6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontSize As Single
        Get
            Return Font.SizeInPoints
        End Get
        Set(value As Single)
            ' New Font with the size.
            Font = VB6Support.FontChangeSize6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontBold As Boolean
        Get
            Return Font.Bold
        End Get
        Set(value As Boolean)
            ' New Font, bold on or off.
            Font = VB6Support.FontChangeBold6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontItalic As Boolean
        Get
            Return Font.Italic
        End Get
        Set(value As Boolean)
            ' New Font, italics on or off.
            Font = VB6Support.FontChangeItalic6(Font, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontUnderline As Boolean
        Get
            Return Font.Underline
        End Get
        Set(value As Boolean)
            ' Underline through FontChangeStyle6.
            Font = VB6Support.FontChangeStyle6(Font, FontStyle.Underline, value)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FontStrikethru As Boolean
        Get
            Return Font.Strikeout
        End Get
        Set(value As Boolean)
            ' Strikeout through FontChangeStyle6.
            Font = VB6Support.FontChangeStyle6(Font, FontStyle.Strikeout, value)
        End Set
    End Property

    Public Sub SetFocus()
        ' Focus's result is dropped.
        Focus()
    End Sub

    Public Sub ZOrder(Optional position As Integer = 0)
        ' 0 front, other values back.
        If position = 0 Then BringToFront() Else SendToBack()
    End Sub

    ''' <summary>Position and size in the container's scale (twips unless it sets another ScaleMode).</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Left As Single
        Get
            ' Horizontal position in container scale.
            Return VB6ControlSupport.FromPixels(Me, MyBase.Left, True, False)
        End Get
        Set(value As Single)
            MyBase.Left = VB6ControlSupport.ToPixels(Me, value, True, False)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Top As Single
        Get
            ' Vertical position.
            Return VB6ControlSupport.FromPixels(Me, MyBase.Top, False, False)
        End Get
        Set(value As Single)
            MyBase.Top = VB6ControlSupport.ToPixels(Me, value, False, False)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Width As Single
        Get
            ' Width.
            Return VB6ControlSupport.FromPixels(Me, MyBase.Width, True, True)
        End Get
        Set(value As Single)
            MyBase.Width = VB6ControlSupport.ToPixels(Me, value, True, True)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Height As Single
        Get
            ' Height; a drop-down list may keep its own height regardless.
            Return VB6ControlSupport.FromPixels(Me, MyBase.Height, False, True)
        End Get
        Set(value As Single)
            MyBase.Height = VB6ControlSupport.ToPixels(Me, value, False, True)
        End Set
    End Property

    Public Sub Move(left As Single, Optional top As Object = Nothing, Optional width As Object = Nothing, Optional height As Object = Nothing)
        ' left always; the rest when given.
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
        ' VB6 KeyDown after the base.
        VB6ControlSupport.RaiseKey(Me, "KeyDown", e)
    End Sub

    Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
        MyBase.OnKeyUp(e)
        ' VB6 KeyUp after the base.
        VB6ControlSupport.RaiseKey(Me, "KeyUp", e)
    End Sub

    Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        ' VB6 KeyPress after the base.
        VB6ControlSupport.RaiseKeyPress(Me, e)
    End Sub

    Public Shadows Event MouseDown As VB6MouseEventHandler
    Public Shadows Event MouseMove As VB6MouseEventHandler
    Public Shadows Event MouseUp As VB6MouseEventHandler

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' VB6 MouseDown after the base.
        VB6ControlSupport.RaiseMouse(Me, "MouseDown", e)
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' VB6 MouseMove after the base.
        VB6ControlSupport.RaiseMouse(Me, "MouseMove", e)
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        ' VB6 MouseUp after the base.
        VB6ControlSupport.RaiseMouse(Me, "MouseUp", e)
    End Sub


    Public Event DblClick As VB6EventHandler

    Protected Overrides Sub OnDoubleClick(e As EventArgs)
        MyBase.OnDoubleClick(e)
        ' A pending "DblClick" ignore skips this one.
        If Not VB6Utils.TakeIgnoredEvent("DblClick") Then VB6EventDispatcher.Raise(Me, "DblClick")
    End Sub

    Public Event Validate As VB6CancelEventHandler

    Protected Overrides Sub OnValidating(e As CancelEventArgs)
        MyBase.OnValidating(e)
        ' Base Validating first, then DispatchValidate unless a "Validate" ignore is taken.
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
        ' VB6ControlSupport.Drag does the work.
        VB6ControlSupport.Drag(Me, action)
    End Sub

    Protected Overrides Sub OnDragDrop(e As DragEventArgs)
        MyBase.OnDragDrop(e)
        ' VB6 DragDrop after the base.
        VB6ControlSupport.RaiseDragDrop(Me, e)
    End Sub

    Protected Overrides Sub OnDragOver(e As DragEventArgs)
        MyBase.OnDragOver(e)
        ' VB6 DragOver after the base.
        VB6ControlSupport.RaiseDragOver(Me, e)
    End Sub

    Public Shared Widening Operator CType(obj As VB6DriveListBox) As VB6Variant
        ' Into a VB6Variant.
        Return VB6Variant.ConvertFromType(obj)
    End Operator

    Public Shared Widening Operator CType(var As VB6Variant) As VB6DriveListBox
        ' Out of a VB6Variant.
        Return VB6Variant.ConvertToType(Of VB6DriveListBox)(var)
    End Operator

#End Region

End Class
