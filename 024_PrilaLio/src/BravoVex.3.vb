' Completes partially entered dates, rewrites input masks into other placeholder forms, pulls
' digits out of text and lays out the caption, text box, description and help button of the
' control. Date completion reads the Mask property and the date from zzzToday. It replaces each
' all-zero day, month or year field with a value taken from today, or with a fixed fallback such
' as 01 or 1900. The mask helpers and zzzExtractNumericPart work character by character on
' strings. zzzDraw computes sizes in twips and converts them to scale units only when moving child
' controls, and it may enlarge HeightTwips and WidthTwips before placing anything.
Imports VB = Microsoft.VisualBasic
Imports VBLibrary

Partial Public Class BravoVex
    Inherits SUUserControl
    Implements ISUMask

    ''' <summary>
    ''' Returns parText with its zero-filled date fields replaced. Today's value is used only when
    ''' the entered fields agree with today; otherwise a fixed fallback is used. Each Mask section
    ''' is tested in turn, and within a section the branches run in order, each on the previous
    ''' result, so a field filled by one branch is no longer '00' for the next. Fields are found by
    ''' fixed positions, so the text must already have the exact layout of Mask. A non-numeric field
    ''' that reaches CShort or CInt raises a conversion error.
    ''' </summary>
    Private Function zzzCompleteDateMask(parText As String) As String
        Dim locCompletedDate As String = String.Empty
        Dim locToday As Date

        zzzCompleteDateMask = parText
        ' Today is read once, so every field filled in one call comes from the same day.
        locToday = zzzToday()

        If Mask = "DD" OrElse Mask = "MM" OrElse Mask = "YYYY" Then
            ' A single-field mask counts as empty when its numeric value is zero but the text is
            ' not blank. For example, '00' with Mask 'DD' becomes today's day number, unpadded by
            ' CStr, so day 5 gives '5'. Blank text is returned as it is.
            If Val(zzzCompleteDateMask) = 0 AndAlso Not String.IsNullOrWhiteSpace(zzzCompleteDateMask) Then
                'nessuna data inserita
                zzzCompleteDateMask = CStr(VB.Switch(Mask = "DD", VB.Day(locToday),
                                                  Mask = "MM", Month(locToday),
                                                  Mask = "YYYY", Year(locToday)))
            End If
        End If

        '''''''''''''''''''''''' DD/MM ''''''''''''''''''''''''''''''''''''
        If Mask = "DD/MM" Then
            If zzzCompleteDateMask = "00/00" OrElse Microsoft.VisualBasic.Left(zzzCompleteDateMask, 2) = "00" OrElse Microsoft.VisualBasic.Right(zzzCompleteDateMask, 2) = "00" Then
                ' Nothing entered: today's day and month are used.
                If zzzCompleteDateMask = "00/00" Then zzzCompleteDateMask = Format6(locToday, "DD/MM")

                If Microsoft.VisualBasic.Left(zzzCompleteDateMask, 2) = "00" Then
                    locCompletedDate = zzzCompleteDateMask
                    ' Missing day: today's day is used only if the entered month is the current
                    ' month. With today 15 March, '00/03' gives '15/03' and '00/07' gives '01/07'.
                    If CShort(Microsoft.VisualBasic.Right(zzzCompleteDateMask, 2)) = Month(locToday) Then
                        Mid(locCompletedDate, 1, 2) = Format6(VB.Day(locToday), "00")
                    Else
                        Mid(locCompletedDate, 1, 2) = "01"
                    End If
                    zzzCompleteDateMask = locCompletedDate
                End If
                If Microsoft.VisualBasic.Right(zzzCompleteDateMask, 2) = "00" Then
                    locCompletedDate = zzzCompleteDateMask
                    ' Missing month: the current month is used only if the day passes IsDate6 with
                    ' it. The check uses 1996, so 29 February is accepted. With today in April,
                    ' 31/04/1996 fails, so '31/00' becomes '31/01'.
                    If IsDate6(Microsoft.VisualBasic.Left(zzzCompleteDateMask, 3) & Format6(Month(locToday), "00") & "/1996") Then
                        Mid(locCompletedDate, 4, 2) = Format6(Month(locToday), "00")
                    Else
                        Mid(locCompletedDate, 4, 2) = "01"
                    End If
                    zzzCompleteDateMask = locCompletedDate
                End If
            End If

        End If
        '''''''''''''''''''''''' MM/YY ''''''''''''''''''''''''''''''''''''
        If Mask = "MM/YY" AndAlso
                Microsoft.VisualBasic.Left(zzzCompleteDateMask, 2) = "00" AndAlso Microsoft.VisualBasic.Left(zzzCompleteDateMask, 2) = "00" Then
            ' The year is converted with CShort, so a non-numeric year raises an error. With today
            ' in March 2024, '00/24' becomes '03/24' and '00/23' becomes '01/23'.
            locCompletedDate = zzzCompleteDateMask

            ' The current month is filled in only when the two-digit year is the last two digits of
            ' the current year. Every other case gets 01.
            If CShort(Microsoft.VisualBasic.Right(zzzCompleteDateMask, 2)) = Year(locToday) Mod 100 Then
                Mid(locCompletedDate, 1, 2) = Format6(Month(locToday), "00")
            Else
                Mid(locCompletedDate, 1, 2) = "01"
            End If

            zzzCompleteDateMask = locCompletedDate

        End If
        '''''''''''''''''''''''' MM/AAAA ''''''''''''''''''''''''''''''''
        If Mask = "MM/YYYY" Then
            If zzzCompleteDateMask = "00/0000" OrElse Microsoft.VisualBasic.Left(zzzCompleteDateMask, 2) = "00" OrElse Microsoft.VisualBasic.Right(zzzCompleteDateMask, 4) = "0000" Then
                ' Nothing entered: today's month and year are used.
                If zzzCompleteDateMask = "00/0000" Then zzzCompleteDateMask = Format6(locToday, "MM/YYYY")

                If Microsoft.VisualBasic.Left(zzzCompleteDateMask, 2) = "00" Then
                    locCompletedDate = zzzCompleteDateMask
                    ' Missing month: the current month is used when the four-digit year equals the
                    ' current year, else 01. With today 03/2024, '00/2024' gives '03/2024' and
                    ' '00/2019' gives '01/2019'.
                    If CShort(Microsoft.VisualBasic.Right(zzzCompleteDateMask, 4)) = CDbl(Microsoft.VisualBasic.Right(CStr(Year(locToday)), 4)) Then
                        Mid(locCompletedDate, 1, 2) = Format6(Month(locToday), "00")
                    Else
                        Mid(locCompletedDate, 1, 2) = "01"
                    End If
                    zzzCompleteDateMask = locCompletedDate
                End If
                If Microsoft.VisualBasic.Right(zzzCompleteDateMask, 4) = "0000" Then
                    locCompletedDate = zzzCompleteDateMask
                    ' A missing year always becomes the current year, whatever the month, so
                    ' '05/0000' gives '05/2024' in 2024.
                    Mid(locCompletedDate, 4, 4) = CStr(Year(locToday))
                    zzzCompleteDateMask = locCompletedDate
                End If
            End If
        End If
        '''''''''''''''''''''''' DD/MM/YY ''''''''''''''''''''''''''''''''''''
        If Mask = "DD/MM/YY" Then
            ' Only day and month are completed for this mask; a '00' year is left as entered.
            If Microsoft.VisualBasic.Left(zzzCompleteDateMask, 2) = "00" OrElse Mid(zzzCompleteDateMask, 4, 2) = "00" Then
                If Microsoft.VisualBasic.Left(zzzCompleteDateMask, 5) = "00/00" Then 'giorno e mese non inseriti, l'anno sì alcuni fix
                    locCompletedDate = zzzCompleteDateMask
                    ' Today's day and month are used only when the two-digit year is the last two
                    ' digits of the current year. Otherwise the result is 01/01.
                    If IsDate6(Format6(locToday, "DD/MM") & "/19" & Microsoft.VisualBasic.Right(zzzCompleteDateMask, 2)) AndAlso CShort(Microsoft.VisualBasic.Right(zzzCompleteDateMask, 2)) = Year(locToday) Mod 100 Then
                        Mid(locCompletedDate, 1, 5) = Format6(locToday, "DD/MM")
                    Else
                        Mid(locCompletedDate, 1, 5) = "01/01"
                    End If
                    zzzCompleteDateMask = locCompletedDate
                End If
                If Microsoft.VisualBasic.Left(zzzCompleteDateMask, 2) = "00" Then
                    locCompletedDate = zzzCompleteDateMask

                    ' Missing day: today's day is used when the rest equals today's MM/YY and the
                    ' result passes IsDate6, else 01. With today 15/02/24, '00/02/24' gives
                    ' '15/02/24' and '00/03/24' gives '01/03/24'.
                    If IsDate6(Format6(VB.Day(locToday), "00") & Microsoft.VisualBasic.Right(zzzCompleteDateMask, 6)) AndAlso Format6(locToday, "MM/YY") = Microsoft.VisualBasic.Right(zzzCompleteDateMask, 5) Then
                        Mid(locCompletedDate, 1, 2) = Format6(VB.Day(locToday), "00")
                    Else
                        Mid(locCompletedDate, 1, 2) = "01"
                    End If
                    zzzCompleteDateMask = locCompletedDate
                End If
                If Mid(zzzCompleteDateMask, 4, 2) = "00" Then
                    locCompletedDate = zzzCompleteDateMask

                    ' Missing month: the current month is used only when the day is today's day
                    ' and the year is the current one, with the check run on a 19xx year. Any
                    ' other case gets 01.
                    If IsDate6(Microsoft.VisualBasic.Left(zzzCompleteDateMask, 3) & Format6(Month(locToday), "00") & "/19" & Microsoft.VisualBasic.Right(zzzCompleteDateMask, 2)) AndAlso CShort(Microsoft.VisualBasic.Left(zzzCompleteDateMask, 2)) = VB.Day(locToday) AndAlso CShort(Microsoft.VisualBasic.Right(zzzCompleteDateMask, 2)) = Year(locToday) Mod 100 Then
                        Mid(locCompletedDate, 4, 2) = Format6(Month(locToday), "00")
                    Else
                        Mid(locCompletedDate, 4, 2) = "01"
                    End If
                    zzzCompleteDateMask = locCompletedDate
                End If
            End If

        End If
        '''''''''''''''''''''''' DD/MM/YYYY ''''''''''''''''''''''''''''''''''''
        If Mask = "DD/MM/YYYY" Then
            ' The branches below run in a fixed order: month and year, then day and month, then
            ' day and year, then year, then month, then day.
            If zzzCompleteDateMask = "00/00/0000" OrElse Microsoft.VisualBasic.Left(zzzCompleteDateMask, 2) = "00" OrElse Mid(zzzCompleteDateMask, 4, 2) = "00" OrElse Microsoft.VisualBasic.Right(zzzCompleteDateMask, 4) = "0000" Then
                ' Nothing entered: the whole of today's date is used.
                If zzzCompleteDateMask = "00/00/0000" Then zzzCompleteDateMask = Format6(locToday, "DD/MM/YYYY")

                ' The day was given; month and year are both missing.
                If Microsoft.VisualBasic.Right(zzzCompleteDateMask, 7) = "00/0000" Then
                    locCompletedDate = zzzCompleteDateMask

                    ' The current month and year are used when the day passes IsDate6 with them.
                    If IsDate6((Microsoft.VisualBasic.Left(zzzCompleteDateMask, 2) + "/" + Format6(locToday, "MM/YYYY"))) Then
                        Mid(locCompletedDate, 4, 8) = Format6(locToday, "MM/YYYY")
                    Else
                        ' A day past the end of the current month becomes that month's last day,
                        ' and the whole string is rebuilt. With today 15/02/2023, '30/00/0000'
                        ' becomes '28/02/2023'.
                        If CInt(Microsoft.VisualBasic.Left(zzzCompleteDateMask, 2)) > System.DateTime.DaysInMonth(Year(locToday), Month(locToday)) Then
                            locCompletedDate = Format6(System.DateTime.DaysInMonth(Year(locToday), Month(locToday)), "00") + "/" + Format6(locToday, "MM/YYYY")
                        Else
                            ' Any other failure falls back to month 01 and year 1900.
                            Mid(locCompletedDate, 4, 8) = "01/1900"
                        End If
                    End If
                    zzzCompleteDateMask = locCompletedDate
                End If
                If Microsoft.VisualBasic.Left(zzzCompleteDateMask, 5) = "00/00" Then
                    locCompletedDate = zzzCompleteDateMask

                    ' The year was given; day and month are missing. Today's day and month are
                    ' used only for the current year, otherwise 01/01, so '00/00/2019' in 2023
                    ' becomes '01/01/2019'.
                    If IsDate6(Format6(locToday, "DD/MM") + "/" + Microsoft.VisualBasic.Right(zzzCompleteDateMask, 4)) AndAlso CShort(Microsoft.VisualBasic.Right(zzzCompleteDateMask, 4)) = Year(locToday) Then
                        Mid(locCompletedDate, 1, 5) = Format6(locToday, "DD/MM")
                    Else
                        Mid(locCompletedDate, 1, 5) = "01/01"
                    End If
                    zzzCompleteDateMask = locCompletedDate
                End If

                ' The year is read from parText, not from the current result. Since the earlier
                ' branches already fill a zero month together with a zero year, this case is a
                ' given month with day and year both missing.
                If Microsoft.VisualBasic.Left(zzzCompleteDateMask, 2) = "00" AndAlso Microsoft.VisualBasic.Right(parText, 4) = "0000" Then 'senza anno non posso fare niente se non metterci l'anno corrente.

                    locCompletedDate = zzzCompleteDateMask
                    ' Characters 3 to 6 hold '/MM/'. If the month is the current one and today's
                    ' day fits, the whole of today's date is used; otherwise the day becomes 01
                    ' and the year the current one. With today 15/02/2023, '00/02/0000' gives
                    ' '15/02/2023' and '00/07/0000' gives '01/07/2023'.
                    If IsDate6(Format6(VB.Day(locToday), "00") & Mid(zzzCompleteDateMask, 3, 4) & Format6(Year(locToday), "0000")) AndAlso Month(locToday) = CShort(Mid(zzzCompleteDateMask, 4, 2)) Then
                        locCompletedDate = Format6(locToday, "DD/MM/YYYY")
                    Else
                        Mid(locCompletedDate, 1, 2) = "01"
                        Mid(locCompletedDate, 7, 10) = Format6(Year(locToday))
                    End If

                    zzzCompleteDateMask = locCompletedDate
                End If

                ' The year is still missing while day and month were given.
                If Microsoft.VisualBasic.Right(zzzCompleteDateMask, 4) = "0000" Then
                    ' 29/02 becomes 28/02 before the check when the current year is not divisible
                    ' by 4.
                    If Mid(zzzCompleteDateMask, 1, 5) = "29/02" AndAlso Year(locToday) Mod 4 <> 0 Then Mid(zzzCompleteDateMask, 1, 2) = "28"
                    locCompletedDate = zzzCompleteDateMask

                    ' The current year is used when DD/MM passes IsDate6 with it, otherwise 1900.
                    ' For example, '31/04/0000' can never pass, so it becomes '31/04/1900'.
                    If IsDate6(Microsoft.VisualBasic.Left(zzzCompleteDateMask, 5) & "/" & Format6(Year(locToday), "0000")) Then
                        Mid(locCompletedDate, 7, 4) = Format6(locToday, "YYYY")
                    Else
                        Mid(locCompletedDate, 7, 4) = "1900"
                    End If
                    zzzCompleteDateMask = locCompletedDate

                End If


                ' Missing month with day and year given: the current month is used only when both
                ' day and year equal today's, otherwise 01. With today 15/02/2023, '15/00/2023'
                ' gives '15/02/2023' and '10/00/2023' gives '10/01/2023'.
                If Microsoft.VisualBasic.Mid(zzzCompleteDateMask, 4, 2) = "00" Then
                    locCompletedDate = zzzCompleteDateMask
                    If IsDate6(Microsoft.VisualBasic.Left(zzzCompleteDateMask, 3) & Format6(Month(locToday), "00") & "/" & Microsoft.VisualBasic.Right(zzzCompleteDateMask, 4)) AndAlso CShort(Microsoft.VisualBasic.Left(zzzCompleteDateMask, 2)) = VB.Day(locToday) AndAlso CShort(Microsoft.VisualBasic.Right(zzzCompleteDateMask, 4)) = Year(locToday) Then
                        Mid(locCompletedDate, 4, 2) = Format6(Month(locToday), "00")
                    Else
                        Mid(locCompletedDate, 4, 2) = "01"
                    End If
                    zzzCompleteDateMask = locCompletedDate
                End If

                ' Missing day with month and year given: today's day is used only when MM/YYYY
                ' equals today's, otherwise 01.
                If Microsoft.VisualBasic.Left(zzzCompleteDateMask, 2) = "00" Then
                    locCompletedDate = zzzCompleteDateMask
                    If IsDate6(Format6(VB.Day(locToday), "00") & Microsoft.VisualBasic.Right(zzzCompleteDateMask, 8)) AndAlso Format6(locToday, "MM/YYYY") = Microsoft.VisualBasic.Right(zzzCompleteDateMask, 7) Then
                        Mid(locCompletedDate, 1, 2) = Format6(VB.Day(locToday), "00")
                    Else
                        Mid(locCompletedDate, 1, 2) = "01"
                    End If
                    zzzCompleteDateMask = locCompletedDate
                End If
            End If
        End If

        ' The length is converted to Boolean, so this block runs for any non-empty result.
        If Len6(zzzCompleteDateMask) Then
            If Mask = "DD/MM/YY" OrElse Mask = "DD/MM/YYYY" Then
                ' Any remaining 29/02 in a year not divisible by 4 becomes 28/02. For DD/MM/YY
                ' only the two-digit year is read, which gives the same remainder as the full year
                ' because 100 is a multiple of 4.
                If Mid(zzzCompleteDateMask, 1, 5) = "29/02" AndAlso CShort(Mid(zzzCompleteDateMask, 7, 10)) Mod 4 <> 0 Then
                    locCompletedDate = zzzCompleteDateMask
                    Mid(locCompletedDate, 1, 2) = "28"
                    zzzCompleteDateMask = locCompletedDate
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Returns the mask with every '&amp;' replaced by '@', so '&amp;&amp;-&amp;' becomes '@@-@'.
    ''' Each pass searches again from the start and the loop ends when none is left.
    ''' </summary>
    Private Function zzzConvertToSpacedMask(parMask As String) As String

        While InStr(parMask, "&") > 0
            Mid(parMask, InStr(parMask, "&"), 1) = "@"
        End While
        zzzConvertToSpacedMask = parMask

    End Function

    ''' <summary>
    ''' Returns the mask with every '0' and '#' replaced by '@', so '##0.00' becomes '@@@.@@'. All
    ''' other characters stay as they are.
    ''' </summary>
    Private Function zzzConvertToAlphaMask(parMask As String) As String

        While InStr(parMask, "0") > 0
            Mid(parMask, InStr(parMask, "0"), 1) = "@"
        End While
        While InStr(parMask, "#") > 0
            Mid(parMask, InStr(parMask, "#"), 1) = "@"
        End While
        zzzConvertToAlphaMask = parMask

    End Function

    ''' <summary>
    ''' Places the caption label, text box, help button and description label from left to right.
    ''' Fixed widths are computed in twips first, and the control is grown to its minimum height and
    ''' width. Only then is each child moved, after conversion to scale units, and the text box
    ''' takes whatever width remains.
    ''' </summary>
    Private Sub zzzDraw()
        Dim locCaptionWidth As Short
        Dim locCaptionLeft As Short
        Dim locHelpButtonWidth As Short
        Dim locDescriptionWidth As Integer
        Dim locMinHeight As Integer
        Dim locScaleLeft, locScaleTop, locScaleWidth, locScaleHeight As Single
        Dim locPartialTwips As Integer

        If Not String.IsNullOrEmpty(Caption) Then
            ' The caption width is the text width plus 120 twips, rounded up to a multiple of 60,
            ' and the label is shifted right by the rounding surplus. A text width of 500 gives
            ' 620, rounded to 660, with a left offset of 40. When no rounding is needed, the
            ' offset stays 0.
            locCaptionWidth = CShort(zzzTextWidth(Caption) + 120)
            If locCaptionWidth Mod 60 <> 0 Then
                locCaptionWidth = CShort(locCaptionWidth - locCaptionWidth Mod 60 + 60)
                locCaptionLeft = CShort(locCaptionWidth - zzzTextWidth(Caption) - 120)
            End If
        End If

        If DescriptionLength > 0 Then
            ' The space reserved for the description is the width of DescriptionLength 'W'
            ' characters, plus 120 twips, plus DescriptionSpace.
            locDescriptionWidth = CInt(zzzTextWidth(String6(DescriptionLength, "W")) + 120 + DescriptionSpace)
        End If

        If HelpButton Then
            locHelpButtonWidth = CShort(zzzScaleToTwips(cmdHelpButton.Width))
        End If


        If BorderStyle <> BravoVexBorderStyle.None Then
            locMinHeight = 300
        Else
            locMinHeight = 195
        End If

        ' This covers everything except the text box. The control is kept at least 150 twips wider
        ' than this, so the text box never drops below that width.
        locPartialTwips = CShort(locCaptionWidth + locHelpButtonWidth) + locDescriptionWidth
        If HeightTwips < locMinHeight Then HeightTwips = locMinHeight
        If WidthTwips < locPartialTwips + 150 Then WidthTwips = locPartialTwips + 150

        If Not String.IsNullOrEmpty(Caption) Then
            locScaleLeft = zzzTwipsToScale(locCaptionLeft)
            ' The caption is centred vertically within the minimum height, not within the actual
            ' height.
            locScaleTop = zzzTwipsToScale((locMinHeight - zzzTextHeight()) \ 2)
            locScaleWidth = zzzTwipsToScale(locCaptionWidth)
            locScaleHeight = zzzTextHeightScaled()
            lblCaption.Move(locScaleLeft, locScaleTop, locScaleWidth, locScaleHeight)
            lblCaption.FontUnderline = Required
            lblCaption.Caption = Caption
            lblCaption.Visible = True
        Else
            lblCaption.Visible = False
        End If


        locScaleLeft = zzzTwipsToScale(locCaptionWidth)
        locScaleTop = 0
        locScaleWidth = zzzTwipsToScale(WidthTwips - locPartialTwips)
        locScaleHeight = zzzTwipsToScale(HeightTwips)
        txtNormal.Move(locScaleLeft, locScaleTop, locScaleWidth, locScaleHeight)

        If DescriptionLength > 0 Then
            ' The description starts 90 twips plus DescriptionSpace past the help button. It is
            ' 120 twips plus DescriptionSpace narrower than its reserved space, which leaves 30
            ' twips on the right.
            locScaleLeft = zzzTwipsToScale(zzzScaleToTwips(txtNormal.Left) + zzzScaleToTwips(txtNormal.Width) + locHelpButtonWidth + 90 + DescriptionSpace)
            locScaleTop = zzzTwipsToScale((locMinHeight - zzzTextHeight()) \ 2)
            locScaleWidth = zzzTwipsToScale(locDescriptionWidth - 120 - DescriptionSpace)
            locScaleHeight = zzzTextHeightScaled()
            lblDescription.Move(locScaleLeft, locScaleTop, locScaleWidth, locScaleHeight)
            lblDescription.Visible = True
            ' Text that does not fit is cut and ended with '...', and the full text goes to the
            ' tooltip instead.
            If lblDescription.Width > zzzTextWidthScaled(Description) Then
                lblDescription.Caption = Description
                lblDescription.ToolTipText = String.Empty
            Else
                Dim locLenDescription As Integer

                locLenDescription = Len6(Description)

                ' One character is dropped at a time until the cut text plus '...' fits. At zero
                ' characters the loop stops and only '...' is shown.
                While lblDescription.Width < zzzTextWidthScaled(Microsoft.VisualBasic.Left(Description, locLenDescription) & "...")
                    If locLenDescription = 0 Then Exit While
                    locLenDescription -= 1
                End While
                lblDescription.Caption = Microsoft.VisualBasic.Left(Description, locLenDescription) & "..."
                lblDescription.ToolTipText = Description
            End If
            ' The description border is shown only at design time.
            If zzzIsRunTime() Then
                lblDescription.BorderStyle = VB6BorderStyleConstants.NoBorder
            Else
                lblDescription.BorderStyle = VB6BorderStyleConstants.FixedSingle
            End If

        Else
            lblDescription.Caption = String.Empty
            lblDescription.Move(txtNormal.Top, txtNormal.Left)
            lblDescription.Visible = False
        End If

        If HelpButton Then
            ' The help button sits right after the text box, at the text box's height. These
            ' values are already in scale units, so no conversion is needed.
            locScaleLeft = txtNormal.Left + txtNormal.Width
            locScaleTop = 0
            locScaleWidth = cmdHelpButton.Width
            locScaleHeight = txtNormal.Height
            cmdHelpButton.Move(locScaleLeft, locScaleTop, locScaleWidth, locScaleHeight)
            CType(cmdHelpButton, System.Windows.Forms.Control).Visible = True
        Else
            CType(cmdHelpButton, System.Windows.Forms.Control).Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Keeps, in their original order, the characters of parText for which IsNumeric6 is true.
    ''' Empty input gives an empty string.
    ''' </summary>
    Private Function zzzExtractNumbers(parText As String) As String
        Dim locNumbers As String = String.Empty
        Dim locI As Integer
        Dim locChar As String

        For locI = 1 To Len6(parText)
            locChar = Mid(parText, locI, 1)
            If IsNumeric6(locChar) Then
                locNumbers = locNumbers & locChar
            End If
        Next locI

        zzzExtractNumbers = locNumbers

    End Function

    Private Function zzzExtractNumericPart(parText As String, parMask As String) As String
        ' estrae i caratteri essenziali di parText sulla base di parMask
        Dim locNumber As String = String.Empty
        Dim locI As Integer

        ' Thousand delimiters are removed from the text but not from the mask, so characters are
        ' matched to mask positions after that removal.
        parText = zzzRemoveThousandDelimiter(parText)

        For locI = 1 To Len6(parText)
            ' A character is kept when the mask character at the same position is '#', '0' or ','.
            ' Past the end of the mask, Mid returns an empty string and InStr then returns 1, so
            ' text beyond the mask's length is kept.
            If InStr("#0,", Mid(parMask, locI, 1)) > 0 Then
                locNumber = locNumber & Mid(parText, locI, 1)
            End If
        Next locI

        zzzExtractNumericPart = locNumber

    End Function

    ''' <summary>
    ''' Rewrites the mask according to DataType: alphanumeric masks get quoted '&amp;' placeholders,
    ''' and numeric masks get their decimal point adjusted. Other data types get the mask back
    ''' unchanged.
    ''' </summary>
    Private Function zzzFixMask(parMask As String) As String
        Dim locI As Short
        Dim locFirstChar As String, locLastChar As String
        Dim locSubString As String
        Dim locMaskEditorMask As Boolean = False

        If DataType = BravoVexDataType.Alphanumeric Then
            ' Each '&' is wrapped in quotes, leaving out the opening quote at the start and the
            ' closing quote at the end. The next search starts two past the old position, beyond
            ' the inserted characters, so 'AB&CD' becomes 'AB"&"CD'.
            locI = CShort(InStr(parMask, "&"))
            While locI > 0
                locSubString = "&"
                If locI <> 1 Then locSubString = ControlChars.Quote & locSubString
                If locI <> Len6(parMask) Then locSubString = locSubString & ControlChars.Quote
                parMask = Microsoft.VisualBasic.Left(parMask, (locI - 1)) & locSubString & Mid(parMask, locI + 1)
                locI = CShort(InStr(locI + 2, parMask, "&"))
            End While
            locFirstChar = Microsoft.VisualBasic.Left(parMask, 1)
            locLastChar = Microsoft.VisualBasic.Right(parMask, 1)

            ' A quote is added at either end unless that end is already a quote or '&', so
            ' 'AB"&"CD' becomes '"AB"&"CD"'.
            If locFirstChar <> ControlChars.Quote AndAlso locFirstChar <> "&" Then parMask = ControlChars.Quote & parMask
            If locLastChar <> ControlChars.Quote AndAlso locLastChar <> "&" Then parMask = parMask & ControlChars.Quote

            ' Leading '&' characters are kept. Every '&' after the first other character becomes
            ' '@', which gives '"AB"@"CD"' in the example.
            For locI = 1 To CShort(Len6(parMask))
                If Mid(parMask, locI, 1) <> "&" Then
                    locMaskEditorMask = True
                ElseIf locMaskEditorMask Then
                    Mid(parMask, locI, 1) = "@"
                End If
            Next locI
        ElseIf DataType = BravoVexDataType.Numeric Then
            ' With m_maskNumerica set, only the first comma becomes a point. Otherwise every point
            ' is escaped with a backslash, so '#.##' becomes '#\.##'.
            If m_maskNumerica Then
                If InStr(parMask, ",") > 0 Then Mid(parMask, InStr(parMask, ","), 1) = "."
            Else
                If InStr(parMask, ".") > 0 Then
                    parMask = VB.Replace(parMask, ".", "\.")
                End If
            End If

        End If

        Return parMask

    End Function

End Class
