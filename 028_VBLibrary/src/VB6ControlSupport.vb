' What every VB6 control does the same way: raising its VB6-shaped key and mouse events, its geometry in the
' container's scale, its ToolTipText.
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms

Friend Module VB6ControlSupport

    ''' <summary>
    ''' Turns a .NET KeyDown or KeyUp into the VB6 call with KeyCode and Shift; every control calls
    ''' it after its base handler, so .NET subscribers see the key first.
    ''' </summary>
    Friend Sub RaiseKey(ctrl As IVB6Component, eventName As String, e As KeyEventArgs)
        ' When VB6Utils.TakeIgnoredEvent answers True for this event name, nothing is dispatched
        ' and e stays as the base handler left it.
        If VB6Utils.TakeIgnoredEvent(eventName) Then Return
        ' Masking with Keys.KeyCode keeps only the key part of the value; the modifier bits go
        ' separately in Shift.
        Dim keyCode As Short = CShort(e.KeyCode And Keys.KeyCode)
        Dim shift As Short = VB6Utils.ToVB6Shift(e.Modifiers)
        Events.VB6KeyEventDispatcher.Raise(ctrl, eventName, keyCode, shift)
        ' A KeyCode of 0 once the dispatch returns marks the key handled and suppresses its
        ' KeyPress, so the control neither acts on the key nor receives its character.
        If keyCode = 0 Then
            e.Handled = True
            e.SuppressKeyPress = True
        End If
    End Sub

    Friend Sub RaiseKeyPress(ctrl As IVB6Component, e As KeyPressEventArgs)
        If VB6Utils.TakeIgnoredEvent("KeyPress") Then Return
        ' KeyAscii is a separate copy of the typed character's code, so the value after the
        ' dispatch can be compared with what was typed.
        Dim original As Short = CShort(AscW(e.KeyChar))
        Dim keyAscii As Short = original
        Events.VB6KeyPressEventDispatcher.Raise(ctrl, "KeyPress", keyAscii)
        ' After the dispatch a KeyAscii of 0 drops the character, and any other changed code
        ' replaces it: 97 for "a" coming back as 65 puts "A" in the control; an unchanged code
        ' leaves e alone.
        If keyAscii = 0 Then
            e.Handled = True
        ElseIf keyAscii <> original Then
            e.KeyChar = ChrW(keyAscii)
        End If
    End Sub

    Friend Sub RaiseMouse(ctrl As Control, eventName As String, e As MouseEventArgs)
        If VB6Utils.TakeIgnoredEvent(eventName) Then Return
        ' MouseMove reports the buttons held at that moment, read from Control.MouseButtons;
        ' MouseDown and MouseUp report the button of the event itself.
        Dim button As Short = VB6Utils.ToVB6Button(If(eventName = "MouseMove", Control.MouseButtons, e.Button))
        Dim shift As Short = VB6Utils.ToVB6Shift(Control.ModifierKeys)
        Dim x, y As Single
        Dim cc = TryCast(ctrl, IVB6ControlContainer)
        ' A control that is itself a scaled container converts with its own scale; any other
        ' control uses its parent's scale with isSize True, because e.X and e.Y are measured from
        ' the control's own corner.
        If cc IsNot Nothing Then
            x = cc.FromPixelsX(e.X) : y = cc.FromPixelsY(e.Y)
        Else
            x = FromPixels(ctrl, e.X, True, True) : y = FromPixels(ctrl, e.Y, False, True)
        End If
        ' The cast needs ctrl to implement IVB6Component, which each VB6 control class does
        ' through IVB6Control.
        Events.VB6MouseEventDispatcher.Raise(CType(ctrl, IVB6Component), eventName, button, shift, x, y)
    End Sub

    ''' <summary>Pixels of a control's position or size in its container's scale (twips by default).</summary>
    Friend Function FromPixels(ctrl As Control, pixels As Integer, horizontal As Boolean, isSize As Boolean) As Single
        ' With no scaled parent the result is plain twips: at a TwipsPerPixelX of 15, 100 pixels
        ' become 1500.
        Dim cc = TryCast(ctrl.Parent, IVB6ControlContainer)
        If cc IsNot Nothing Then
            Return If(horizontal, cc.FromPixelsX(pixels, isSize), cc.FromPixelsY(pixels, isSize, True))
        End If
        Return pixels * If(horizontal, VB6Utils.TwipsPerPixelX, VB6Utils.TwipsPerPixelY)
    End Function

    Friend Function ToPixels(ctrl As Control, value As Single, horizontal As Boolean, isSize As Boolean) As Integer
        Dim cc = TryCast(ctrl.Parent, IVB6ControlContainer)
        If cc IsNot Nothing Then
            Return If(horizontal, cc.ToPixelsX(value, isSize), cc.ToPixelsY(value, isSize, True))
        End If
        ' Math.Round rounds halves to even: at 15 twips per pixel, 1507.5 gives 100.5 and so 100
        ' pixels, while 1522.5 gives 101.5 and so 102.
        Return CInt(Math.Round(value / If(horizontal, VB6Utils.TwipsPerPixelX, VB6Utils.TwipsPerPixelY)))
    End Function

    Private Const DragFormat As String = "VBLibrary.VB6DragSource"

    ''' <summary>
    ''' VB6 manual drag: vbBeginDrag drags the control (the controls of its form accept the drop and raise DragDrop with
    ''' it as Source); vbEndDrag and vbCancel end nothing here, the drop or Esc ends the drag.
    ''' </summary>
    Friend Sub Drag(ctrl As Control, action As Integer)
        If action <> VBRUN.DragConstants.vbBeginDrag Then Return
        ' The drop targets are the control's form, or its parent when it is on no form; with
        ' neither, no control is opened for drops, yet the drag still starts.
        Dim owner As Control = If(CType(ctrl.FindForm(), Control), ctrl.Parent)
        If owner IsNot Nothing Then AllowDrops(owner)
        ' The control itself travels in the data under the private format, which DragPoint looks
        ' for; DoDragDrop does not return until the drop or the cancel.
        Dim data As New DataObject()
        data.SetData(DragFormat, ctrl)
        ctrl.DoDragDrop(data, DragDropEffects.Move Or DragDropEffects.Copy)
    End Sub

    ''' <summary>
    ''' Sets AllowDrop on the control and on each descendant present now; a control added later
    ''' accepts no drop unless it is set some other way.
    ''' </summary>
    Private Sub AllowDrops(parent As Control)
        parent.AllowDrop = True
        For Each c As Control In parent.Controls
            AllowDrops(c)
        Next
    End Sub

    Private Function DragPoint(ctrl As Control, e As DragEventArgs, ByRef x As Single, ByRef y As Single) As Control
        ' DragEventArgs gives screen coordinates; PointToClient makes them relative to the target
        ' control, and FromPixels then puts them in its container's scale.
        Dim p As Drawing.Point = ctrl.PointToClient(New Drawing.Point(e.X, e.Y))
        x = FromPixels(ctrl, p.X, True, True) : y = FromPixels(ctrl, p.Y, False, True)
        ' GetData gives Nothing when the drag carries no data in the private format, such as files
        ' or text from another program, and the two Raise methods then return without an event.
        Return TryCast(e.Data.GetData(DragFormat), Control)
    End Function

    Friend Sub RaiseDragDrop(ctrl As Control, e As DragEventArgs)
        Dim x, y As Single
        Dim source As Control = DragPoint(ctrl, e, x, y)
        If source Is Nothing Then Return
        Events.VB6DragDropEventDispatcher.Raise(CType(ctrl, IVB6Component), "DragDrop", source, x, y)
    End Sub

    Friend Sub RaiseDragOver(ctrl As Control, e As DragEventArgs)
        Dim x, y As Single
        Dim source As Control = DragPoint(ctrl, e, x, y)
        If source Is Nothing Then Return
        ' Only drags started by Drag get an effect here, and it is Move whether the source offered
        ' Move or Copy.
        e.Effect = DragDropEffects.Move
        ' RaiseDragOver sends the same State, 2, on every call.
        Dim state As Short = 2
        Events.VB6DragOverEventDispatcher.Raise(CType(ctrl, IVB6Component), "DragOver", source, x, y, state)
    End Sub

    ''' <summary>
    ''' Keyed weakly on the control, so an entry goes away once its control is collected, and the
    ''' table can hold text for controls not yet on a form.
    ''' </summary>
    Private ReadOnly s_toolTips As New ConditionalWeakTable(Of Control, String)

    Friend Function GetToolTipText(ctrl As Control) As String
        Dim text As String = Nothing
        If s_toolTips.TryGetValue(ctrl, text) Then Return text
        Return ""
    End Function

    ''' <summary>Keeps a control's tool tip; its form shows it (at once, or when the form loads).</summary>
    Friend Sub SetToolTipText(ctrl As Control, text As String)
        ' ConditionalWeakTable.Add throws for a key already present, so the old entry is removed
        ' first; Nothing is kept as "".
        s_toolTips.Remove(ctrl)
        s_toolTips.Add(ctrl, If(text, ""))
        Dim owner = TryCast(ctrl.FindForm(), IVB6ComponentContainer)
        ' On a form that is no IVB6ComponentContainer, or before the control is on any form, the
        ' text waits in the table for ApplyToolTips.
        If owner IsNot Nothing Then owner.TooltipControl.SetToolTip(ctrl, text)
    End Sub

    ''' <summary>Gives the form's tool tip the texts of the controls that got theirs before they were on the form.</summary>
    Friend Sub ApplyToolTips(owner As IVB6ComponentContainer, parent As Control)
        For Each c As Control In parent.Controls
            Dim text As String = Nothing
            ' Empty texts are skipped; the recursion reaches controls inside frames and other
            ' nested containers.
            If s_toolTips.TryGetValue(c, text) AndAlso text.Length > 0 Then owner.TooltipControl.SetToolTip(c, text)
            If c.HasChildren Then ApplyToolTips(owner, c)
        Next
    End Sub

    ''' <summary>VB6 Alignment of a caption from its ContentAlignment.</summary>
    Friend Function AlignmentOf(align As Drawing.ContentAlignment) As VBRUN.AlignmentConstants
        Select Case align
            ' Any value outside the right and centre columns, the left column included, reads as
            ' vbLeftJustify.
            Case Drawing.ContentAlignment.TopRight, Drawing.ContentAlignment.MiddleRight, Drawing.ContentAlignment.BottomRight : Return VBRUN.AlignmentConstants.vbRightJustify
            Case Drawing.ContentAlignment.TopCenter, Drawing.ContentAlignment.MiddleCenter, Drawing.ContentAlignment.BottomCenter : Return VBRUN.AlignmentConstants.vbCenter
            Case Else : Return VBRUN.AlignmentConstants.vbLeftJustify
        End Select
    End Function

    ''' <summary>The ContentAlignment of a VB6 Alignment, keeping the vertical part of the current one.</summary>
    Friend Function TextAlignOf(value As VBRUN.AlignmentConstants, current As Drawing.ContentAlignment) As Drawing.ContentAlignment
        ' row stays 0, the top row, unless current is in the middle or bottom row.
        Dim row As Integer
        Select Case current
            Case Drawing.ContentAlignment.MiddleLeft, Drawing.ContentAlignment.MiddleCenter, Drawing.ContentAlignment.MiddleRight : row = 1
            Case Drawing.ContentAlignment.BottomLeft, Drawing.ContentAlignment.BottomCenter, Drawing.ContentAlignment.BottomRight : row = 2
        End Select
        Dim col As Integer = If(value = VBRUN.AlignmentConstants.vbRightJustify, 2, If(value = VBRUN.AlignmentConstants.vbCenter, 1, 0))
        ' ContentAlignment values are single bits, four per row: TopLeft 1, MiddleLeft 16,
        ' BottomLeft 256, with Center and Right one and two bits higher; so MiddleLeft with
        ' vbRightJustify gives row 1, col 2 and 1 << 6 = 64, MiddleRight.
        Return CType(CInt(Drawing.ContentAlignment.TopLeft) << (row * 4 + col), Drawing.ContentAlignment)
    End Function

End Module
