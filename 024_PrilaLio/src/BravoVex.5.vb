' Keystroke editing for the date-style masks of the txtNormal box. A single routine takes either a
' key-down code (Delete) or a typed character (Backspace or a digit). It rebuilds the whole text
' as a fixed-length string in which characters are overwritten, removed and padded with "0", never
' inserted, so the layout stays constant. It then re-lays the digits around slashes for the
' multi-part masks and checks the day and month fields. Only if those checks pass does it write
' the text back and place the caret.
Imports VBLibrary
Imports VBLibrary.VB6Methods

Partial Public Class BravoVex
    Inherits SUUserControl
    Implements ISUMask

    ''' <summary>
    ''' KeyAscii = -1 marks a key-down call, with the key in KeyCode; any other value is a typed
    ''' character. Both parameters are ByRef, and a handled or refused key leaves KeyAscii cleared
    ''' to 0. A rejected edit exits before touching the text; the early Exit Sub paths may already
    ''' have moved the caret.
    ''' </summary>
    Private Sub zzzKeyDownDate(Optional ByRef KeyCode As Short = -1, Optional ByRef KeyAscii As Short = -1)
        Dim I As Short
        Dim sDate As String = ""
        Dim dCount, dPos As Short
        Dim SkipOne As Boolean

        ' The loop runs a second time only when SkipOne is set, which happens when Delete starts
        ' on a slash with more than one character selected.
        Do
            SkipOne = False

            sDate = Me.txtNormal.Text
            dPos = Me.txtNormal.SelStart
            dCount = Me.txtNormal.SelLength
            I = 0

            If KeyAscii = -1 Then
                If KeyCode = Keys.Delete Then
                    KeyCode = 0
DeleteSelection:
                    ' A caret at the end of the text has nothing to its right to delete.
                    If Not String.IsNullOrEmpty(sDate) AndAlso Len6(sDate) <> dPos Then
                        ' Index 2, and index 5 for the three-part masks, holds a slash. Delete on
                        ' a slash only steps the caret past it and does not remove the slash.
                        If dPos = 2 AndAlso (Mask = "DD/MM" OrElse Mask = "MM/YY" OrElse Mask = "MM/YYYY" OrElse Mask = "DD/MM/YY" OrElse Mask = "DD/MM/YYYY") OrElse dPos = 5 AndAlso (Mask = "DD/MM/YY" OrElse Mask = "DD/MM/YYYY") Then
                            Me.txtNormal.SelStart += 1
                            ' The selection is shortened by one so it no longer covers the slash,
                            ' and the pass repeats as a plain Delete from the next position.
                            If dCount > 1 Then
                                Me.txtNormal.SelLength = dCount - 1
                                KeyCode = Keys.Delete
                                SkipOne = True
                                KeyAscii = -1
                            Else
                                Exit Sub
                            End If
                        Else
                            ' If the whole text is selected, Delete empties the box instead of
                            ' shifting characters.
                            If Len6(Me.txtNormal.Text) = Me.txtNormal.SelLength Then
                                Me.txtNormal.Text = String.Empty
                                Exit Sub
                            End If

                            ' Removes the character at 0-based index dPos and appends "0" to keep
                            ' the length. Example: "12/05" with dPos 0 becomes "2/050".
                            sDate = Strings.Left(sDate, dPos) & Mid(sDate, dPos + 2) & "0"
                            ' The final SelStart is dPos + I + 1, so subtracting one here leaves
                            ' the caret where it was.
                            dPos = dPos - 1
                            KeyAscii = 0

                        End If
                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            ElseIf KeyAscii = Keys.Back Then 'backspace
                ' If the whole text is selected, Backspace clears the box.
                If Len6(Me.txtNormal.Text) = Me.txtNormal.SelLength Then
                    Me.txtNormal.Text = String.Empty
                    Exit Sub
                End If

                If Not String.IsNullOrEmpty(sDate) Then
                    ' A multi-character selection is handled the same way as Delete.
                    If dCount > 1 Then
                        KeyCode = Keys.Delete
                        GoTo DeleteSelection

                    ElseIf dPos = 3 AndAlso (Mask = "DD/MM" OrElse Mask = "MM/YY" OrElse Mask = "MM/YYYY" OrElse Mask = "DD/MM/YY" OrElse Mask = "DD/MM/YYYY") OrElse dPos = 6 AndAlso (Mask = "DD/MM/YY" OrElse Mask = "DD/MM/YYYY") Then
                        Me.txtNormal.SelStart -= 1
                        KeyAscii = 0
                        Exit Sub

                    Else
                        If dPos > 0 Then
                            ' Removes the character left of the caret and pads with "0". Example:
                            ' "12/05" with dPos 4 gives "12/" & "5" & "0" = "12/50".
                            sDate = Strings.Left(sDate, dPos - 1) & Mid(sDate, dPos + 1) & "0"
                            Select Case Mask
                                Case "DD"
                                Case "MM"
                                Case "YY"
                                Case "YYYY"
                                Case "DD/MM"
                                    ' At dPos 4 (and 7 in the Case Else branch) the removed digit
                                    ' was the first one after a slash. I = -1 pulls the caret back
                                    ' across that slash.
                                    If dPos = 4 Then
                                        I = -1
                                    End If
                                Case "MM/YY"
                                    If dPos = 4 Then
                                        I = -1
                                    End If
                                Case "MM/YYYY"
                                    If dPos = 4 Then
                                        I = -1
                                    End If
                                Case Else
                                    If dPos = 4 OrElse dPos = 7 Then
                                        I = -1
                                    End If
                            End Select
                            ' Final caret = dPos - 2 + I + 1. In the dPos 4 example this is 4 - 2
                            ' - 1 + 1 = 2, just before the slash.
                            dPos = dPos - 2
                            KeyAscii = 0

                        Else
                            Exit Sub
                        End If

                    End If
                Else
                    Exit Sub
                End If
            Else
                ' Only digits are accepted; any other typed character is refused.
                If KeyAscii <> 0 AndAlso InStr("1234567890", VB6VariantMethods.Chr6(KeyAscii)) = 0 Then
                    KeyAscii = 0
                    Exit Sub
                End If

                ' A selection as long as the mask means every character is being replaced, so
                ' editing restarts from an empty text at position 0.
                If Len6(Mask) = Me.txtNormal.SelLength Then
                    Me.txtNormal.Text = String.Empty
                    sDate = String.Empty
                    dPos = 0
                End If

                ' Typing while the caret is on a slash moves the caret past it first, so the digit
                ' lands in the next field.
                If dPos = 2 AndAlso (Mask = "DD/MM" OrElse Mask = "MM/YY" OrElse Mask = "MM/YYYY" OrElse Mask = "DD/MM/YY" OrElse Mask = "DD/MM/YYYY") OrElse dPos = 5 AndAlso (Mask = "DD/MM/YY" OrElse Mask = "DD/MM/YYYY") Then
                    Me.txtNormal.SelStart += 1
                    dPos = Me.txtNormal.SelStart
                End If

                ' An empty box gets an all-zero template shaped like the mask, so the digit can
                ' overwrite a position.
                If String.IsNullOrEmpty(sDate) Then
                    Select Case Mask
                        Case "DD"
                            sDate = "00"
                        Case "MM"
                            sDate = "00"
                        Case "YY"
                            sDate = "00"
                        Case "YYYY"
                            sDate = "0000"
                        Case "DD/MM"
                            sDate = "00/00"
                        Case "MM/YY"
                            sDate = "00/00"
                        Case "MM/YYYY"
                            sDate = "00/0000"
                        Case "DD/MM/YY"
                            sDate = "00/00/00"
                        Case "DD/MM/YYYY"
                            sDate = "00/00/0000"
                    End Select
                End If

            End If

            ' A typed digit at the end of the full-length text has no position left to overwrite.
            If KeyAscii <> 0 AndAlso Len6(sDate) = dPos Then
                KeyAscii = 0
                Exit Sub

            ElseIf KeyAscii > 0 Then
                ' Overwrites the character at the caret in place. Example: "00/00", dPos 1, typed
                ' "3" gives "03/00".
                Mid$(sDate, dPos + 1, 1) = VB6VariantMethods.Chr6(KeyAscii)
                Select Case Mask
                    Case "DD"
                    Case "MM"
                    Case "YY"
                    Case "YYYY"
                    Case "DD/MM"
                        ' At the last digit before a slash (dPos 1, or 4 in the three-part masks),
                        ' I = 1 makes the caret skip the slash: 1 + 1 + 1 = 3.
                        If dPos = 1 Then
                            I = 1
                        End If
                    Case "MM/YY"
                        If dPos = 1 Then
                            I = 1
                        End If
                    Case "MM/YYYY"
                        If dPos = 1 Then
                            I = 1
                        End If
                    Case Else
                        If dPos = 1 OrElse dPos = 4 Then
                            I = 1
                        End If
                End Select
            End If
        Loop While SkipOne

        ' With a selection longer than one character, the first selected character was already
        ' overwritten. The remaining selected characters are cut out and the same number of "0"s
        ' are appended. Example: "32/05" with a selection of 2 from index 0 gives "3" & "/05" &
        ' "0".
        If Me.txtNormal.SelLength > 1 Then
            sDate = Strings.Left(sDate, dPos + 1) & Mid(sDate, dPos + Me.txtNormal.SelLength + 1) & String6(Me.txtNormal.SelLength - 1, "0")
        End If

        ' The text goes through zzzRemoveNumberFormat, and Format6 with the & placeholder pattern
        ' then lays the characters out around slashes for the multi-part masks.
        sDate = zzzRemoveNumberFormat(sDate)
        Select Case Mask
            Case "DD/MM"
                sDate = Format6(sDate, "&&/&&", FirstDayOfWeek.System, FirstWeekOfYear.System)
            Case "MM/YY"
                sDate = Format6(sDate, "&&/&&", FirstDayOfWeek.System, FirstWeekOfYear.System)
            Case "MM/YYYY"
                sDate = Format6(sDate, "&&/&&&&", FirstDayOfWeek.System, FirstWeekOfYear.System)
            Case "DD/MM/YY"
                sDate = Format6(sDate, "&&/&&/&&", FirstDayOfWeek.System, FirstWeekOfYear.System)
            Case "DD/MM/YYYY"
                sDate = Format6(sDate, "&&/&&/&&&&", FirstDayOfWeek.System, FirstWeekOfYear.System)
        End Select

        ' Truncating to the mask length drops any surplus padding.
        sDate = Strings.Left(sDate, Len6(Mask))
        ' The fields are compared as two-digit strings. Since both sides are fixed-width digits,
        ' string order matches numeric order; for example "4" would never appear alone.
        Select Case Mask
            Case "DD"
                If Mid(sDate, 1, 2) > "31" Then
                    KeyAscii = 0
                    Exit Sub
                End If
            Case "MM"
                If Mid(sDate, 1, 2) > "12" Then
                    KeyAscii = 0
                    Exit Sub
                End If
            Case "DD/MM"
                Select Case Mid(sDate, 4, 2)
                    Case "01", "03", "05", "07", "08", "10", "12"
                        If Mid(sDate, 1, 2) > "31" Then
                            KeyAscii = 0
                            Exit Sub
                        End If
                    Case "04", "06", "09", "11"
                        If Mid(sDate, 1, 2) > "30" Then
                            KeyAscii = 0
                            Exit Sub
                        End If
                    ' February allows 29 without looking at the year.
                    Case "02"
                        If Mid(sDate, 1, 2) > "29" Then
                            KeyAscii = 0
                            Exit Sub
                        End If
                    ' Months outside 01–12 (such as the template "00") use the 31-day limit here.
                    ' Months above 12 are then refused by the check below.
                    Case Else
                        If Mid(sDate, 1, 2) > "31" Then
                            KeyAscii = 0
                            Exit Sub
                        End If
                End Select

                ' Example: "31/04" passes the day check only if the month is allowed 31 days;
                ' April allows 30, so the key is refused and the text stays unchanged.
                If Mid(sDate, 4, 2) > "12" Then
                    KeyAscii = 0
                    Exit Sub
                End If

            ' Only the month field is checked; year digits are never range-checked for any mask.
            Case "MM/YY"
                If Mid(sDate, 1, 2) > "12" Then
                    KeyAscii = 0
                    Exit Sub
                End If

            Case "MM/YYYY"
                If Mid(sDate, 1, 2) > "12" Then
                    KeyAscii = 0
                    Exit Sub
                End If

            Case "DD/MM/YY"
                Select Case Mid(sDate, 4, 2)
                    Case "01", "03", "05", "07", "08", "10", "12"
                        If Mid(sDate, 1, 2) > "31" Then
                            KeyAscii = 0
                            Exit Sub
                        End If
                    Case "04", "06", "09", "11"
                        If Mid(sDate, 1, 2) > "30" Then
                            KeyAscii = 0
                            Exit Sub
                        End If
                    Case "02"
                        If Mid(sDate, 1, 2) > "29" Then
                            KeyAscii = 0
                            Exit Sub
                        End If
                    Case Else
                        If Mid(sDate, 1, 2) > "31" Then
                            KeyAscii = 0
                            Exit Sub
                        End If
                End Select

                If Mid(sDate, 4, 2) > "12" Then
                    KeyAscii = 0
                    Exit Sub
                End If

            Case "DD/MM/YYYY"
                Select Case Mid(sDate, 4, 2)
                    Case "01", "03", "05", "07", "08", "10", "12"
                        If Mid(sDate, 1, 2) > "31" Then
                            KeyAscii = 0
                            Exit Sub
                        End If
                    Case "04", "06", "09", "11"
                        If Mid(sDate, 1, 2) > "30" Then
                            KeyAscii = 0
                            Exit Sub
                        End If
                    Case "02"
                        If Mid(sDate, 1, 2) > "29" Then
                            KeyAscii = 0
                            Exit Sub
                        End If
                    Case Else
                        If Mid(sDate, 1, 2) > "31" Then
                            KeyAscii = 0
                            Exit Sub
                        End If
                End Select

                If Mid(sDate, 4, 2) > "12" Then
                    KeyAscii = 0
                    Exit Sub
                End If
        End Select

        ' The text is written only after every check has passed.
        Me.txtNormal.Text = sDate
        ' dPos was adjusted by each branch so that this one formula gives the right caret for
        ' typing, Delete and Backspace.
        Me.txtNormal.SelStart = dPos + I + 1
        ' KeyAscii is cleared because the text has already been updated here.
        KeyAscii = 0

    End Sub

End Class
