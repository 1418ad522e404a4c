' Event handlers for a masked input user control built from a caption label, a description label
' and the text box txtNormal. Clicks, key and mouse events from the children are raised again as
' the control's own events, and the host's handlers run before any internal key handling. Enter
' rewrites the text into editing form according to DataType, and Leave writes back the fully
' formatted text. m_ignoreChange keeps that rewrite from raising Change. Under Mono, Leave is
' deferred through the shared s_leavesPending list, and the Enter of another field on the same
' form is deferred until that Leave has run.
Imports VBLibrary
Imports VBLibrary.Events

Partial Public Class BravoVex
    Inherits SUUserControl
    Implements ISUMask

    Private Sub lblCaption_DblClick() Handles lblCaption.DblClick
        VB6EventDispatcher.Raise(Me, "DblClick")
    End Sub

    Private Sub lblCaption_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single) Handles lblCaption.MouseDown
        ' Passes the label's Left and Top with the event data. Every child mouse handler below
        ' uses this same pattern so that zzzRaise* receives the child's position.
        zzzRaiseMouseDown(lblCaption.Left, lblCaption.Top, Button, Shift, X, Y)
    End Sub

    Private Sub lblCaption_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single) Handles lblCaption.MouseMove
        zzzRaiseMouseMove(lblCaption.Left, lblCaption.Top, Button, Shift, X, Y)
    End Sub

    Private Sub lblCaption_MouseUp(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single) Handles lblCaption.MouseUp
        zzzRaiseMouseUp(lblCaption.Left, lblCaption.Top, Button, Shift, X, Y)
    End Sub

    Private Sub lblDescription_Click() Handles lblDescription.Click
        VB6EventDispatcher.Raise(Me, "Click")
    End Sub

    Private Sub lblDescription_DblClick() Handles lblDescription.DblClick
        VB6EventDispatcher.Raise(Me, "DblClick")
    End Sub

    Private Sub lblDescription_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single) Handles lblDescription.MouseDown
        zzzRaiseMouseDown(lblDescription.Left, lblDescription.Top, Button, Shift, X, Y)
    End Sub

    Private Sub lblDescription_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single) Handles lblDescription.MouseMove
        zzzRaiseMouseMove(lblDescription.Left, lblDescription.Top, Button, Shift, X, Y)
    End Sub

    Private Sub lblDescription_MouseUp(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single) Handles lblDescription.MouseUp
        zzzRaiseMouseUp(lblDescription.Left, lblDescription.Top, Button, Shift, X, Y)
    End Sub

    Private Sub txtNormal_Change() Handles txtNormal.Change
        ' Change is raised only when the control's Text really differs after zzzUpdateText, and
        ' never while Leave is writing the formatted text back.
        If Not m_ignoreChange Then
            Dim oldText As String = Text
            zzzUpdateText()
            If oldText <> Text Then
                VB6EventDispatcher.Raise(Me, "Change")
            End If
        End If
    End Sub

    Private Sub txtNormal_Click() Handles txtNormal.Click
        VB6EventDispatcher.Raise(Me, "Click")
    End Sub

    Private Sub txtNormal_DblClick() Handles txtNormal.DblClick
        VB6EventDispatcher.Raise(Me, "DblClick")
    End Sub

    Private Sub txtNormal_DragDrop(ByRef source As Control, ByRef x As Single, ByRef y As Single) Handles txtNormal.DragDrop
        VB6DragDropEventDispatcher.Raise(Me, "DragDrop", source, x, y)
    End Sub

    Private Sub txtNormal_Enter() Handles txtNormal.Enter
        ' Thousand delimiters are stripped for editing; Leave puts them back through
        ' zzzFormatThousand.
        txtNormal.Text = zzzRemoveThousandDelimiter(txtNormal.Text)
        Select Case DataType
            Case BravoVexDataType.Alphanumeric
                If Not String.IsNullOrEmpty(Mask) Then
                    Dim formatMask As String = zzzFixMask(Mask)
                    formatMask = zzzConvertToSpacedMask(formatMask)
                    If Alignment <> BravoVexAlignment.Right Then
                        ' In VB format strings a leading "!" fills placeholders from left to right
                        ' instead of right to left, so only right-aligned fields keep the default
                        ' fill.
                        formatMask = "!" & formatMask
                    End If
                    ' Pads the current text to a mask of Len(Mask) "@" placeholders, e.g. "@@@@@"
                    ' for a five-character Mask. Mask literals are then removed and the value is
                    ' trimmed before it is reformatted with the spaced mask.
                    Dim value As String = VB6Methods.Format6(txtNormal.Text, VB6Methods.String6(VB6Methods.Len6(Mask), "@"), 0, 0)
                    value = zzzRemoveTextFormat(value, Mask)
                    value = Trim(value)
                    value = VB6Methods.Format6(value, formatMask, 0, 0)
                    txtNormal.Text = value
                End If
            Case BravoVexDataType.Numeric
                ' Numeric reformatting is skipped entirely when m_maskNumerica is set. If the
                ' first character is not numeric, the text is first reduced by zzzExtractNumbers.
                If Not m_maskNumerica Then
                    If Not VB6Methods.IsNumeric6(Strings.Left(txtNormal.Text, 1)) Then
                        txtNormal.Text = zzzExtractNumbers(txtNormal.Text)
                    End If
                    Dim numberMask As String = zzzConvertToAlphaMask(Mask)
                    If Alignment <> BravoVexAlignment.Right Then
                        numberMask = "!" & numberMask
                    End If
                    Dim number As String = zzzRemoveNumberFormat(txtNormal.Text)
                    number = VB6Methods.Format6(number, numberMask, 0, 0)
                    txtNormal.Text = number
                End If
            Case BravoVexDataType.Date
                ' An empty date field is filled with today's date in the field's Mask only when
                ' AutomaticDateEntry is on.
                If AutomaticDateEntry AndAlso String.IsNullOrWhiteSpace(txtNormal.Text) Then
                    txtNormal.Text = VB6Methods.Format6(zzzToday(), Mask, 0, 0)
                End If
            Case BravoVexDataType.Hour
                If AutomaticTimeEntry AndAlso String.IsNullOrWhiteSpace(txtNormal.Text) Then
                    ' In VB Format, "M" means month, so the minute masks "MM" and "MM:SS"
                    ' (compared case-insensitively) are translated to the minute token "NN". Any
                    ' other Mask is used as it is.
                    If StrComp(Mask, "MM", CompareMethod.Text) = 0 Then
                        txtNormal.Text = VB6Methods.Format6(TimeOfDay, "NN", 0, 0)
                    ElseIf StrComp(Mask, "MM:SS", CompareMethod.Text) = 0 Then
                        txtNormal.Text = VB6Methods.Format6(TimeOfDay, "NN:SS", 0, 0)
                    Else
                        txtNormal.Text = VB6Methods.Format6(TimeOfDay, Mask, 0, 0)
                    End If
                End If
        End Select
        If SelectionMode <> BravoVexSelectionMode.Never Then
            ' Posted to the form's message queue so SelectAll runs after Enter, and the text
            ' rewrites above, have finished.
            MyBase.FindForm().BeginInvoke(New MethodInvoker(Sub() SelectAll()))
        End If
    End Sub

    Private Sub txtNormal_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles txtNormal.KeyDown
        ' The host sees the key first and can cancel it by setting KeyCode to 0, which skips all
        ' internal handling below.
        VB6KeyEventDispatcher.Raise(Me, "KeyDown", KeyCode, Shift)
        If KeyCode > 0 Then
            ' A locked field swallows every key except Escape, Alt+F4 and F2. F2 therefore still
            ' reaches the help-button check below.
            If Locked AndAlso KeyCode <> Keys.Escape AndAlso Not (KeyCode = Keys.F4 AndAlso Shift = VBRUN.ShiftConstants.vbAltMask) AndAlso KeyCode <> Keys.F2 Then
                KeyCode = 0
            Else
                ' Shift+Insert paste is refused for any data type whenever a Mask is set. Without
                ' a mask, only alphanumeric fields validate the clipboard first.
                If KeyCode = Keys.Insert AndAlso Shift = VBRUN.ShiftConstants.vbShiftMask AndAlso Not String.IsNullOrEmpty(Mask) Then
                    KeyCode = 0
                    Return
                End If
                Select Case DataType
                    Case BravoVexDataType.Alphanumeric
                        If KeyCode = Keys.Insert AndAlso Shift = VBRUN.ShiftConstants.vbShiftMask AndAlso Not zzzValidateClipboardText() Then
                            KeyCode = 0
                            Return
                        End If
                        ' The same per-type helpers serve KeyDown and KeyPress: KeyDown passes the
                        ' key code with -1 for the character, and KeyPress does the reverse.
                        zzzKeyDownAlpha(KeyCode, -1)
                    Case BravoVexDataType.Numeric
                        zzzKeyDownNumber(KeyCode, -1)
                    Case BravoVexDataType.Date
                        zzzKeyDownDate(KeyCode, -1)
                    Case BravoVexDataType.Hour
                        zzzKeyDownHour(KeyCode, -1)
                End Select
            End If
            ' Reached only if KeyCode is still F2 after the per-type helper has run.
            If KeyCode = Keys.F2 AndAlso HelpButton Then
                zzzQueueClickButton()
            End If
        End If
    End Sub

    Private Sub txtNormal_KeyPress(ByRef KeyAscii As Short) Handles txtNormal.KeyPress
        VB6KeyPressEventDispatcher.Raise(Me, "KeyPress", KeyAscii)
        If KeyAscii > 0 Then
            ' When Locked, only Escape (27, both as a key code and as a character) gets through.
            If Not Locked OrElse KeyAscii = Keys.Escape Then
                ' 22 is the character produced by Ctrl+V, so typed pastes get the same clipboard
                ' check as Shift+Insert.
                If KeyAscii = 22 AndAlso Not zzzValidateClipboardText() Then
                    KeyAscii = 0
                    Return
                End If
                Select Case DataType
                    Case BravoVexDataType.Alphanumeric
                        ' Case conversion comes before the rejection test, so RejectedCharacters
                        ' is matched (case-sensitively) against the converted character. For
                        ' example, with Upper case, typing "a" becomes "A" and is rejected if "A"
                        ' is listed.
                        If StringCase = BravoVexStringCase.Lower Then
                            KeyAscii = Asc(LCase(VB6VariantMethods.Chr6(KeyAscii)))
                        ElseIf StringCase = BravoVexStringCase.Upper Then
                            KeyAscii = Asc(UCase(VB6VariantMethods.Chr6(KeyAscii)))
                        End If
                        If InStr(RejectedCharacters, CStr(VB6VariantMethods.Chr6(KeyAscii)), CompareMethod.Binary) > 0 Then
                            KeyAscii = 0
                        End If
                        ' Still called when the character was rejected, with KeyAscii already 0.
                        zzzKeyDownAlpha(-1, KeyAscii)
                    Case BravoVexDataType.Numeric
                        zzzKeyDownNumber(-1, KeyAscii)
                    Case BravoVexDataType.Date
                        zzzKeyDownDate(-1, KeyAscii)
                    Case BravoVexDataType.Hour
                        zzzKeyDownHour(-1, KeyAscii)
                End Select
            Else
                KeyAscii = 0
            End If
        End If
    End Sub

    Private Sub txtNormal_KeyUp(ByRef KeyCode As Short, ByRef Shift As Short) Handles txtNormal.KeyUp
        VB6KeyEventDispatcher.Raise(Me, "KeyUp", KeyCode, Shift)
    End Sub

    Private Sub txtNormal_Leave() Handles txtNormal.Leave
        ' Refreshes Text from the text box, completes a partial date, then applies the display
        ' format and thousand separators. The assignment is bracketed by m_ignoreChange so
        ' txtNormal_Change does not raise Change for it.
        zzzUpdateText()
        Dim value As String = Text
        If DataType = BravoVexDataType.Date Then
            value = zzzCompleteDateMask(value)
        End If
        value = zzzFormat(value)
        value = zzzFormatThousand(value)
        m_ignoreChange = True
        txtNormal.Text = value
        m_ignoreChange = False
    End Sub

    Private Sub txtNormal_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single) Handles txtNormal.MouseDown
        zzzRaiseMouseDown(txtNormal.Left, txtNormal.Top, Button, Shift, X, Y)
    End Sub

    Private Sub txtNormal_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single) Handles txtNormal.MouseMove
        zzzRaiseMouseMove(txtNormal.Left, txtNormal.Top, Button, Shift, X, Y)
    End Sub

    Private Sub txtNormal_MouseUp(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single) Handles txtNormal.MouseUp
        zzzRaiseMouseUp(txtNormal.Left, txtNormal.Top, Button, Shift, X, Y)
    End Sub

    Private Sub txtNormal_Validate(ByRef Cancel As Boolean) Handles txtNormal.Validate
        If SelectionMode <> BravoVexSelectionMode.Never Then
            SelectAll()
        End If
    End Sub

    Private Sub UserControl_Click() Handles MyBase.Click
        VB6EventDispatcher.Raise(Me, "Click")
    End Sub

    Private Sub UserControl_DblClick() Handles MyBase.DblClick
        VB6EventDispatcher.Raise(Me, "DblClick")
    End Sub

    Private Sub UserControl_EnterFocus() Handles Me.EnterFocus
        ' Focus given to the user control is handed on to the inner text box.
        DirectCast(txtNormal, Control).Focus()
    End Sub

    Private Sub UserControl_KeyPress(ByRef KeyAscii As Short) Handles Me.KeyPress
        ' Any mode other than Never selects on Tab. The second test repeats the selection for
        ' Always, and for IfNotMultilineScrollable when there are no scrollbars.
        If KeyAscii = Keys.Tab Then
            If SelectionMode <> BravoVexSelectionMode.Never Then
                SelectAll()
            End If
            If SelectionMode = BravoVexSelectionMode.Always OrElse (Scrollbars = BravoVexScrollbars.None AndAlso SelectionMode = BravoVexSelectionMode.IfNotMultilineScrollable) Then
                SelectAll()
            End If
        End If
    End Sub

    Private Sub UserControl_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single) Handles MyBase.MouseDown
        VB6MouseEventDispatcher.Raise(Me, "MouseDown", Button, Shift, X, Y)
    End Sub

    Private Sub UserControl_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single) Handles MyBase.MouseMove
        VB6MouseEventDispatcher.Raise(Me, "MouseMove", Button, Shift, X, Y)
    End Sub

    Private Sub UserControl_MouseUp(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single) Handles MyBase.MouseUp
        VB6MouseEventDispatcher.Raise(Me, "MouseUp", Button, Shift, X, Y)
    End Sub

    Private Sub UserControl_Resize() Handles Me.Resize
        zzzDraw()
    End Sub

    Protected Overrides Sub OnResize(e As EventArgs)
        MyBase.OnResize(e)
        ' In design mode zzzDraw is also called directly after the base resize handling.
        If MyBase.DesignMode Then
            zzzDraw()
        End If
    End Sub

    ''' <summary>
    ''' Mono raises Leave while the form's ActiveControl is still this field (.NET: already the control taking the
    ''' focus), and the program's check on leaving a field (supValidaCampo) reads it: under Mono Leave is raised
    ''' once the focus has moved (once, and not if the focus came back). A field of the same form taking the focus
    ''' then raises its Enter after that Leave, as .NET does (its Enter may read what the Leave set).
    ''' </summary>
    Protected Overrides Sub OnLeave(e As EventArgs)
        ' On .NET (no Mono.Runtime type), or before the handle exists, Leave is raised at once.
        ' Under Mono only one deferred raise per control is queued, and the control is registered
        ' so that other fields and RaisePendingLeaves can see it.
        If Type.GetType("Mono.Runtime") Is Nothing OrElse Not IsHandleCreated Then
            MyBase.OnLeave(e)
        ElseIf Not m_leavePending Then
            m_leavePending = True
            s_leavesPending.Add(Me)
            BeginInvoke(New Action(Of EventArgs)(AddressOf zzzLeaveAfterFocus), e)
        End If
    End Sub

    ''' <summary>
    ''' m_leavePending is true from the deferral in OnLeave until zzzLeaveAfterFocus runs.
    ''' s_leavesPending holds every such control across all forms.
    ''' </summary>
    Private m_leavePending As Boolean
    Private Shared ReadOnly s_leavesPending As New List(Of BravoVex)

    Private Sub zzzLeaveAfterFocus(e As EventArgs)
        ' Can be reached twice, from the posted call and from RaisePendingLeaves; the flag makes
        ' the later one a no-op.
        If Not m_leavePending Then Exit Sub
        m_leavePending = False
        s_leavesPending.Remove(Me)
        ' Leave is dropped if the control was disposed or the focus has come back inside it.
        If Not IsDisposed AndAlso Not ContainsFocus Then MyBase.OnLeave(e)
    End Sub

    ''' <summary>
    ''' Raises now the Leave that a field of the form still owes (SUButtonBar: a button runs once the field left has been
    ''' checked and the check has put the focus back, as on .NET, where Leave comes within the click).
    ''' </summary>
    Friend Shared Sub RaisePendingLeaves(form As Form)
        ' The list is copied with ToList because each call removes its field from s_leavesPending
        ' during the loop.
        For Each campo In s_leavesPending.Where(Function(c) c.FindForm() Is form).ToList()
            campo.zzzLeaveAfterFocus(EventArgs.Empty)
        Next
    End Sub

    Protected Overrides Sub OnEnter(e As EventArgs)
        ' Deferred Enter is posted after the pending Leave's posted call, so the message queue
        ' runs the Leave first.
        If LeavePending(Me) Then
            BeginInvoke(New Action(Of EventArgs)(AddressOf zzzEnterAfterLeave), e)
        Else
            MyBase.OnEnter(e)
        End If
    End Sub

    Private Sub zzzEnterAfterLeave(e As EventArgs)
        If Not IsDisposed Then MyBase.OnEnter(e)
    End Sub

    ''' <summary>True while a field of the control's form has its Leave still to raise (OnLeave above).</summary>
    Friend Shared Function LeavePending(parControl As Control) As Boolean
        ' Disposed controls are pruned first so they cannot keep LeavePending true for their form.
        s_leavesPending.RemoveAll(Function(c) c.IsDisposed)
        ' Returns False before the caller has a handle, which matches OnLeave raising at once in
        ' that case.
        Return parControl.IsHandleCreated AndAlso s_leavesPending.Exists(Function(c) c.FindForm() Is parControl.FindForm())
    End Function

    Private Sub UserControl_Show() Handles Me.Show
        ' Only at run time with an Ambient object: the inner text box gets the Tag "0-0" and the
        ' control's tooltip text.
        If MyBase.Ambient IsNot Nothing AndAlso zzzIsRunTime() Then
            DirectCast(txtNormal, Control).Tag = CStr(0) & "-" & CStr(0)
            txtNormal.ToolTipText = MyBase.ToolTipText
        End If
    End Sub

End Class
