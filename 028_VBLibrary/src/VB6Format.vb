' VB6's Format function: numbers, dates and strings by VB6's rules, where they differ from .NET's Format
' (m for month unless it follows h, n for minutes, date tokens in any case, @ & < > ! for strings, numeric and date
' strings formatted as numbers and dates, Null as "").
Imports System.Globalization
Imports System.Text

Partial Public Module VB6Methods

    ''' <summary>
    ''' Resolves the value through a fixed order of checks. Null and DBNull become "", and an empty
    ''' format returns the plain text. String formats use the value's text. Strings that read as
    ''' numbers or dates are converted. Dates go to FormatDate. Booleans become -1 or 0. Named and
    ''' numeric formats go to Strings.Format. A date-code format applied to a number treats that
    ''' number as a date.
    ''' </summary>
    Public Function Format6(expression As Object, Optional format As String = "", Optional firstDayOfWeek As FirstDayOfWeek = FirstDayOfWeek.Sunday, Optional firstWeekOfYear As FirstWeekOfYear = FirstWeekOfYear.Jan1) As String
        Dim value As Object = VB6Support.UnwrapValue(expression)
        If value Is Nothing OrElse TypeOf value Is DBNull Then value = ""
        format = If(format, "")

        If format.Length = 0 Then
            If TypeOf value Is Boolean Then Return If(CBool(value), "True", "False")
            Return CStr(value)
        End If

        ' String formats are tested before any conversion. So with a period decimal separator,
        ' Format6(12.5, "@@@@@@") gives "  12.5": four characters fill six right-aligned slots.
        If IsStringFormat(format) Then Return FormatString(Convert.ToString(value, CultureInfo.CurrentCulture), format)

        If TypeOf value Is String Then
            Dim text As String = CStr(value)
            Dim number As Decimal
            ' Blank or whitespace-only text comes back unchanged for any non-string format.
            If text.Trim().Length = 0 Then Return text
            ' Decimal is tried first so the digits stay exact. IsNumeric with Double catches forms
            ' that Decimal rejects, then dates are tried, and any other text is returned
            ' unformatted.
            If Decimal.TryParse(text, NumberStyles.Any, CultureInfo.CurrentCulture, number) Then
                value = number
            ElseIf IsNumeric(text) Then
                value = CDbl(text)
            ElseIf IsDate(text) Then
                value = CDate(text)
            Else
                Return text
            End If
        End If

        If TypeOf value Is Date Then Return FormatDate(CDate(value), format, firstDayOfWeek, firstWeekOfYear)
        ' Booleans take VB6's numeric values, so Format6(True, "0") gives "-1".
        If TypeOf value Is Boolean Then value = If(CBool(value), -1, 0)
        ' Named formats must be tested before IsDateFormat. A name such as "Currency" holds c and
        ' y, which IsDateFormat would take as date codes.
        If IsNamedFormat(format) Then Return Strings.Format(value, format)
        ' The number is read as an OLE Automation date: the whole part counts days and the
        ' fraction gives the time of day, so a fraction of .5 formats as noon.
        If IsDateFormat(format) Then Return FormatDate(Date.FromOADate(CDbl(value)), format, firstDayOfWeek, firstWeekOfYear)
        Return Strings.Format(value, format)
    End Function

    ''' <summary>
    ''' IsNamedFormat matches these names ignoring case, and only when the whole format equals a
    ''' name.
    ''' </summary>
    Private ReadOnly s_namedFormats As String() = {"General Number", "Currency", "Fixed", "Standard", "Percent", "Scientific", "Yes/No", "True/False", "On/Off",
                                                   "General Date", "Long Date", "Medium Date", "Short Date", "Long Time", "Medium Time", "Short Time"}

    Private Function IsNamedFormat(format As String) As Boolean
        For Each name In s_namedFormats
            If String.Equals(format, name, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

    ''' <summary>The characters of a format outside its quoted and escaped literals.</summary>
    Private Function FormatCodes(format As String) As String
        Dim sb As New StringBuilder()
        Dim i As Integer = 0
        Do While i < format.Length
            Dim c As Char = format(i)
            If c = """"c Then
                ' An unclosed quote removes the rest of the format.
                Dim close As Integer = format.IndexOf(""""c, i + 1)
                i = If(close < 0, format.Length, close + 1)
                Continue Do
            End If
            If c = "\"c Then
                ' A backslash drops itself and the next character. A trailing backslash simply
                ' ends the loop. For example, "\d""x""@" leaves the codes "@".
                i += 2
                Continue Do
            End If
            sb.Append(c)
            i += 1
        Loop
        Return sb.ToString()
    End Function

    Private Function IsStringFormat(format As String) As Boolean
        Dim codes As String = FormatCodes(format)
        ' Any 0 or # outside literals makes the format numeric, so "#&" is not a string format.
        Return codes.IndexOfAny({"@"c, "&"c}) >= 0 AndAlso codes.IndexOfAny({"0"c, "#"c}) < 0
    End Function

    Private Function IsDateFormat(format As String) As Boolean
        ' Lowercasing makes date letters count in any case. "HH:NN" is a date format, while "0.0
        ' h" is not, because of its 0.
        Dim codes As String = FormatCodes(format).ToLowerInvariant()
        If codes.IndexOfAny({"0"c, "#"c}) >= 0 Then Return False
        Return codes.IndexOfAny("dmyhnswqc".ToCharArray()) >= 0
    End Function

    ''' <summary>@ is a character or a space, &amp; a character or nothing; filled from the right unless ! is given; &lt; and &gt; change the case.</summary>
    Private Function FormatString(text As String, format As String) As String
        ' Only the first section is used; anything after a semicolon is ignored.
        Dim section As String = format.Split(";"c)(0)
        If section.IndexOf("<"c) >= 0 Then text = text.ToLower()
        ' The case changes apply to the whole text wherever < or > sits. With both present, > runs
        ' last and the text ends up upper case.
        If section.IndexOf(">"c) >= 0 Then text = text.ToUpper()
        Dim leftToRight As Boolean = section.IndexOf("!"c) >= 0
        ' Each item is either a bare "@" or "&" placeholder, or "L" followed by literal text. The
        ' prefix keeps a quoted or escaped "@" from counting as a placeholder.
        Dim items As New List(Of String)()
        Dim i As Integer = 0
        Do While i < section.Length
            Dim c As Char = section(i)
            Select Case c
                Case "<"c, ">"c, "!"c
                Case """"c
                    Dim close As Integer = section.IndexOf(""""c, i + 1)
                    ' With no closing quote, the literal takes the rest of the section, and the
                    ' loop ends after the increment.
                    If close < 0 Then close = section.Length
                    items.Add("L" & section.Substring(i + 1, close - i - 1))
                    i = close
                Case "\"c
                    ' A trailing backslash adds nothing.
                    If i + 1 < section.Length Then items.Add("L" & section(i + 1)) : i += 1
                Case "@"c, "&"c
                    items.Add(c.ToString())
                Case Else
                    items.Add("L" & c)
            End Select
            i += 1
        Loop
        Dim slots As Integer = items.Where(Function(s) s = "@" OrElse s = "&").Count()
        Dim result As New StringBuilder()
        ' Filling from the left: "!@@@" with "ab" gives "ab " because the spare @ becomes a space.
        ' "!@@" with "abcd" gives "abcd" because leftover text is appended at the end.
        If leftToRight Then
            Dim pos As Integer = 0
            For Each item In items
                If item = "@" OrElse item = "&" Then
                    If pos < text.Length Then
                        result.Append(text(pos)) : pos += 1
                    ElseIf item = "@" Then
                        result.Append(" "c)
                    End If
                Else
                    result.Append(item.Substring(1))
                End If
            Next
            If pos < text.Length Then result.Append(text.Substring(pos))
        Else
            ' Filling from the right takes characters from the end of the text. "(@@@)" with "ab"
            ' gives "( ab)", and "&&&" with "ab" gives "ab" because a spare & adds nothing.
            Dim pos As Integer = text.Length - 1
            For k As Integer = items.Count - 1 To 0 Step -1
                Dim item As String = items(k)
                If item = "@" OrElse item = "&" Then
                    If pos >= 0 Then
                        result.Insert(0, text(pos)) : pos -= 1
                    ElseIf item = "@" Then
                        result.Insert(0, " "c)
                    End If
                Else
                    result.Insert(0, item.Substring(1))
                End If
            Next
            ' Text beyond the slots is kept in front, so "@@" with "abcd" gives "abcd".
            If pos >= 0 Then result.Insert(0, text.Substring(0, pos + 1))
        End If
        Return result.ToString()
    End Function

    Private Function FormatDate(value As Date, format As String, firstDayOfWeek As FirstDayOfWeek, firstWeekOfYear As FirstWeekOfYear) As String
        ' Named formats go to Strings.Format instead of being tokenised.
        If IsNamedFormat(format) Then Return Strings.Format(value, format)
        Dim dtf As DateTimeFormatInfo = CultureInfo.CurrentCulture.DateTimeFormat
        Dim lower As String = format.ToLowerInvariant()
        ' This is decided once for the whole format, so an AM/PM marker anywhere makes every h
        ' token use the 12-hour clock.
        Dim twelveHour As Boolean = lower.Contains("am/pm") OrElse lower.Contains("a/p") OrElse lower.Contains("ampm")
        Dim sb As New StringBuilder()
        ' Only date tokens reset this flag; literals, separators, t, c and a tokens leave it
        ' unchanged. That lets the m in "h:mm" and "hh""h""mm" still mean minutes.
        Dim lastWasHour As Boolean = False
        Dim i As Integer = 0
        Do While i < format.Length
            Dim c As Char = format(i)
            Dim lc As Char = Char.ToLowerInvariant(c)
            Dim run As Integer = 1
            ' Runs ignore case, so "Dd" is a single run of two.
            Do While i + run < format.Length AndAlso Char.ToLowerInvariant(format(i + run)) = lc
                run += 1
            Loop
            Select Case lc
                Case """"c
                    Dim close As Integer = format.IndexOf(""""c, i + 1)
                    If close < 0 Then close = format.Length
                    ' Quoted text is copied verbatim. An unclosed quote copies the rest of the
                    ' format.
                    sb.Append(format, i + 1, close - i - 1)
                    i = close + 1
                    Continue Do
                Case "\"c
                    If i + 1 < format.Length Then sb.Append(format(i + 1))
                    i += 2
                    Continue Do
                Case "d"c
                    ' One or two d's give the day number, three or four give day names, five give
                    ' the culture's short date and six or more its long date.
                    Select Case run
                        Case 1 : sb.Append(value.Day)
                        Case 2 : sb.Append(value.Day.ToString("00"))
                        Case 3 : sb.Append(dtf.GetAbbreviatedDayName(value.DayOfWeek))
                        Case 4 : sb.Append(dtf.GetDayName(value.DayOfWeek))
                        Case 5 : sb.Append(value.ToString(dtf.ShortDatePattern, dtf))
                        Case Else : sb.Append(value.ToString(dtf.LongDatePattern, dtf))
                    End Select
                    lastWasHour = False
                Case "m"c
                    ' Only m or mm directly after an hour token mean minutes. mmm and longer
                    ' always give month names.
                    If run <= 2 AndAlso lastWasHour Then
                        sb.Append(If(run = 1, value.Minute.ToString(), value.Minute.ToString("00")))
                    Else
                        Select Case run
                            Case 1 : sb.Append(value.Month)
                            Case 2 : sb.Append(value.Month.ToString("00"))
                            Case 3 : sb.Append(dtf.GetAbbreviatedMonthName(value.Month))
                            Case Else : sb.Append(dtf.GetMonthName(value.Month))
                        End Select
                    End If
                    lastWasHour = False
                Case "n"c
                    sb.Append(If(run = 1, value.Minute.ToString(), value.Minute.ToString("00")))
                    lastWasHour = False
                Case "y"c
                    ' y gives the day of the year, yy the two-digit year, and yyy both together.
                    ' On day 45 of a year ending in 07, yyy gives "0745". Four or more y's give
                    ' the full year.
                    Select Case run
                        Case 1 : sb.Append(value.DayOfYear)
                        Case 2 : sb.Append((value.Year Mod 100).ToString("00"))
                        Case 3 : sb.Append((value.Year Mod 100).ToString("00")).Append(value.DayOfYear)
                        Case Else : sb.Append(value.Year.ToString("0000"))
                    End Select
                    lastWasHour = False
                Case "h"c
                    Dim hour As Integer = value.Hour
                    If twelveHour Then
                        ' On the 12-hour clock, hour 0 becomes 12 and hour 13 becomes 1.
                        hour = hour Mod 12
                        If hour = 0 Then hour = 12
                    End If
                    sb.Append(If(run = 1, hour.ToString(), hour.ToString("00")))
                    lastWasHour = True
                    ' An h token consumes at most two letters, and the rest of the run is read
                    ' again. So "hhh" at 9 o'clock gives "09" followed by "9".
                    i += Math.Min(run, 2)
                    Continue Do
                Case "s"c
                    sb.Append(If(run = 1, value.Second.ToString(), value.Second.ToString("00")))
                    lastWasHour = False
                Case "w"c
                    If run = 1 Then
                        ' w gives the weekday counted from firstDayOfWeek. ww and longer give the
                        ' week of the year using both settings.
                        sb.Append(Weekday(value, firstDayOfWeek))
                    Else
                        sb.Append(DatePart(DateInterval.WeekOfYear, value, firstDayOfWeek, firstWeekOfYear))
                    End If
                    lastWasHour = False
                Case "q"c
                    ' Months 1-3 give quarter 1, so month 8 gives (7 \ 3) + 1 = 3.
                    sb.Append((value.Month - 1) \ 3 + 1)
                    lastWasHour = False
                Case "t"c
                    ' Five or more t's give the culture's long time. Shorter runs are copied
                    ' literally.
                    If run >= 5 Then
                        sb.Append(value.ToString(dtf.LongTimePattern, dtf))
                    Else
                        sb.Append(format, i, run)
                    End If
                Case "c"c
                    ' A whole run of c letters adds the date's text only once, because i then
                    ' skips the run.
                    sb.Append(CStr(value))
                Case "a"c
                    ' The case of the leading a sets the case of the output, so "am/pm" gives "pm"
                    ' and "AM/PM" gives "PM". The "ampm" form uses the culture's designators as
                    ' they are.
                    If String.Compare(format, i, "am/pm", 0, 5, StringComparison.OrdinalIgnoreCase) = 0 Then
                        Dim ampm As String = If(value.Hour < 12, "AM", "PM")
                        sb.Append(If(Char.IsLower(c), ampm.ToLowerInvariant(), ampm))
                        i += 5
                        Continue Do
                    ElseIf String.Compare(format, i, "a/p", 0, 3, StringComparison.OrdinalIgnoreCase) = 0 Then
                        Dim ap As String = If(value.Hour < 12, "A", "P")
                        sb.Append(If(Char.IsLower(c), ap.ToLowerInvariant(), ap))
                        i += 3
                        Continue Do
                    ElseIf String.Compare(format, i, "ampm", 0, 4, StringComparison.OrdinalIgnoreCase) = 0 Then
                        sb.Append(If(value.Hour < 12, dtf.AMDesignator, dtf.PMDesignator))
                        i += 4
                        Continue Do
                    End If
                    ' An a that starts none of the markers is copied literally with its run.
                    sb.Append(format, i, run)
                Case "/"c
                    ' Each slash becomes the culture's date separator, and each colon below its
                    ' time separator.
                    For k As Integer = 1 To run
                        sb.Append(dtf.DateSeparator)
                    Next
                Case ":"c
                    For k As Integer = 1 To run
                        sb.Append(dtf.TimeSeparator)
                    Next
                Case Else
                    ' Other characters, such as spaces and commas, are copied unchanged.
                    sb.Append(format, i, run)
            End Select
            i += run
        Loop
        Return sb.ToString()
    End Function

End Module
