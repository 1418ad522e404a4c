' Implements the text, formatting and helper members of a masked input control that wraps an inner
' text box, a help button and a caption label. The Text setter is the core: it cleans the incoming
' value, validates it against DataType and Mask, lets a ValidationError handler supply a
' replacement, stores the raw value in m_text and then writes a formatted version to the inner
' text box. Per-instance settings sit in m_settings and shared ones in s_settings. Clicks and
' mouse events from the help button and label are forwarded as events of the control.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports PrilaLio.NativeMethods
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6Support

Partial Public Class BravoVex
    Inherits SUUserControl
    Implements ISUMask

#Region "Variables"

#End Region


#Region "Properties"

    ''' <summary>
    ''' DispId 0 makes Text the default member for COM clients. The getter returns the stored raw
    ''' value in m_text, not the formatted text shown in txtNormal.
    ''' </summary>
    <DispId(0)>
    <DefaultValue("")>
    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
    <VB6AnnotationAttribute(ScalarParams:="UseNumericComparison")>
    Public Overloads Property Text As String Implements ISUControl.Text
        Get
            Return m_text
        End Get
        Set(ByVal value As String)

            ' Normalises the incoming value before any check, so the rest of the setter can use
            ' Len6, Mid and String.IsNullOrEmpty directly.
            value = FixNullString6(value)

            Dim cancelValue As Boolean

            ' result starts as the incoming value and is later passed by reference to
            ' ValidationError, so a handler can replace it.
            Dim result As String = ""
            Dim numberResult As String = ""

            Dim count As Integer

            ' Repeats until a value passes validation. After a failure, a value supplied by the
            ' ValidationError handler is checked again from the start.
            Do

                cancelValue = False

                ' At run time with StripFormatation set, only the characters IsNumeric6 accepts
                ' one at a time are kept. Any separators are dropped before validation.
                If zzzIsRunTime() AndAlso StripFormatation AndAlso Not String.IsNullOrEmpty(value) Then

                    numberResult = ""

                    For count = 1 To Len6(value)

                        If IsNumeric6(Mid(value, count, 1)) Then
                            numberResult = numberResult & Mid(value, count, 1)
                        End If

                    Next

                    value = numberResult

                End If

                result = value

                ' For numeric input, result holds the Str6 form. This is what the handler receives
                ' and what is compared against value after a failure.
                If IsNumeric6(value) Then
                    result = Str6(value)
                End If

                If Me.StringCase = BravoVexStringCase.Lower Then
                    value = LCase(value)
                ElseIf Me.StringCase = BravoVexStringCase.Upper Then
                    value = UCase(value)
                End If

                ' Multi-line controls skip all DataType and Mask validation and all formatting.
                ' They only apply case and MaxLength. Exit Property also skips zzzUpdateText.
                If Me.MultiLine Then

                    If Len6(value) > Me.MaxLength AndAlso Me.MaxLength > 0 Then value = Strings.Left(value, Me.MaxLength)
                    txtNormal.Text = value

                    m_text = value

                    Exit Property

                Else

                    ' An empty value is never validated, so clearing the control always succeeds.
                    If Not String.IsNullOrEmpty(value) Then

                        With Me
                            Select Case .DataType

                                Case BravoVexDataType.Alphanumeric
                                    ' Without a mask, MaxLength (when positive) caps the text.
                                    ' With a mask, the cap is the mask's length once
                                    ' zzzRemoveTextFormat has removed its format characters.
                                    If String.IsNullOrEmpty(.Mask) Then
                                        If .MaxLength > 0 AndAlso Len6(value) > .MaxLength Then
                                            value = Strings.Left(value, .MaxLength)
                                        End If
                                    Else
                                        Dim maskSinFormato As String = zzzRemoveTextFormat(.Mask, .Mask)
                                        If Len6(value) > Len6(maskSinFormato) Then
                                            value = Strings.Left(value, Len6(maskSinFormato))
                                        End If
                                    End If

                                Case BravoVexDataType.Numeric
                                    ' A trailing minus sign counts as invalid. Non-numeric text
                                    ' cancels the value.
                                    If IsNumeric6(value) AndAlso Strings.Right(value, 1) <> "-" Then
                                        If m_maskNumerica Then
                                            ' Thousand separators are removed and a comma becomes
                                            ' a dot, so Val can read the decimal part.
                                            value = zzzRemoveThousandDelimiter(value)
                                            value = Replace(value, ",", ".")
                                            If Not .Sign AndAlso Val(value) < 0 Then
                                                cancelValue = True
                                            Else
                                                ' A mask without a comma allows integers only. A
                                                ' fractional value cancels.
                                                If InStr(.Mask, ",") = 0 Then
                                                    If Int(Val(value)) <> Val(value) Then
                                                        cancelValue = True
                                                    Else
                                                        ' Up to 15 characters, the value is rebuilt through
                                                        ' Val, which removes leading zeros. Longer values,
                                                        ' or values with ConsiderNumberAsString, keep their
                                                        ' digits as typed.
                                                        If Not .ConsiderNumberAsString AndAlso Len6(value) <= 15 Then
                                                            value = Val(value)
                                                        End If
                                                        ' CInt(True) is -1, so a minus sign does not count
                                                        ' toward the mask length. Example: mask "999" and
                                                        ' "-1234" gives 5-1=4>3, so the value is cut to
                                                        ' Left(value, 3+1) = "-123".
                                                        If Len6(value) + CInt(InStr(value, "-") > 0) > Len6(.Mask) Then
                                                            value = _
                                                                Strings.Left(value, Len6(.Mask) + CInt(InStr(value, "-") > 0) * -1)
                                                        End If
                                                    End If
                                                Else
                                                    ' Compares the digits before the first comma of the
                                                    ' converted value with the mask's digits before its
                                                    ' comma. A minus sign is again not counted. If the
                                                    ' converted text has no comma, the whole text counts
                                                    ' as the integer part.
                                                    value = Val(value)
                                                    Dim coma As Integer = InStr(value, ",")
                                                    If Len6(Strings.Left(.Mask, InStr(.Mask, ",") - 1)) < _
                                                        Len6(Strings.Left(value, If(coma > 0, coma - 1, Len6(value)))) + _
                                                        CInt(InStr(value, "-") > 0) Then
                                                        cancelValue = True
                                                    ElseIf _
                                                        Len6(Mid(.Mask, InStr(.Mask, ",") + 1)) < _
                                                        Len6(
                                                             Strings.Right(value,
                                                                   If(coma > 0, Len6(value) - coma, 0))
                                                        ) _
                                                    Then
                                                        cancelValue = True
                                                    End If
                                                End If
                                            End If
                                        Else

                                            ' Without a numeric mask, only non-negative integers
                                            ' pass. They are cut to the length of the mask's
                                            ' numeric part.
                                            If Val(value) < 0 OrElse Int(Val(value)) <> Val(value) Then
                                                cancelValue = True
                                            Else
                                                If Len6(value) > Len6(zzzExtractNumericPart(.Mask, .Mask)) Then
                                                    value = Strings.Left(value, Len6(zzzExtractNumericPart(.Mask, .Mask)))
                                                End If

                                            End If
                                        End If
                                    Else
                                        cancelValue = True
                                    End If


                                Case BravoVexDataType.Date
                                    Select Case .Mask
                                        Case "DD"
                                            ' Single-part masks are checked as plain number
                                            ' ranges, for example 1-31 for days and 1-12 for
                                            ' months.
                                            cancelValue = Not IsNumeric6(value) OrElse Val(value) < 1 OrElse _
                                                          Val(value) > 31
                                        Case "MM"
                                            cancelValue = Not IsNumeric6(value) OrElse Val(value) < 1 OrElse _
                                                          Val(value) > 12

                                        Case "YY"
                                            If Not IsNumeric6(value) Then
                                                cancelValue = True
                                            Else
                                                ' A four-digit year from 1900 to 1999 is shortened
                                                ' to its last two digits (1985 becomes "85"). Any
                                                ' other value must be 0-99.
                                                If Val(value) >= 1900 AndAlso Val(value) <= 1999 Then
                                                    value = Strings.Right(value, 2)
                                                ElseIf Val(value) < 0 OrElse Val(value) > 99 Then
                                                    cancelValue = True
                                                End If

                                            End If
                                        Case "YYYY"
                                            cancelValue = Not IsNumeric6(value) OrElse Val(value) < 1 OrElse _
                                                          Val(value) > 9999

                                        Case "DD/MM"
                                            If Not IsNumeric6(value) Then
                                                cancelValue = True
                                            ElseIf Val(value) < 101 OrElse Val(value) > 3112 Then
                                                cancelValue = True
                                            Else
                                                Select Case Mid(Format6(value, "00/00"), 4, 2)
                                                    Case "01", "03", "05", "07", "08", "10", "12"
                                                        cancelValue = Mid(Format6(value, "00/00"), 1, 2) > "31"
                                                    Case "04", "06", "09", "11"
                                                        cancelValue = Mid(Format6(value, "00/00"), 1, 2) > "30"
                                                    Case "02"
                                                        cancelValue = Mid(Format6(value, "00/00"), 1, 2) > "29"
                                                    Case Else
                                                        ' Months outside the listed groups are checked only
                                                        ' against "12", with the day checked against "31".
                                                        cancelValue = Mid(Format6(value, "00/00"), 4, 2) > "12" OrElse _
                                                                      Mid(Format6(value, "00/00"), 1, 2) > "31"
                                                End Select
                                            End If
                                        Case "MM/YY"
                                            If Not IsNumeric6(value) Then
                                                cancelValue = True
                                            ElseIf Val(value) >= 11900 AndAlso Val(value) <= 121999 AndAlso _
                                                   Val(Strings.Right(value, 4)) >= 1900 AndAlso _
                                                   Val(Strings.Right(value, 4)) <= 1999 Then
                                                value = CStr(CInt(Strings.Left(Format6(value, "000000"), 2) & _
                                                                  Strings.Right(Format6(value, "000000"), 2)))
                                            ElseIf Val(value) < 100 OrElse Val(value) > 1299 Then
                                                cancelValue = True
                                            End If

                                        Case "MM/YYYY"
                                            ' OrElse binds looser than AndAlso. So a value passes
                                            ' this first test either when it is fully numeric, or
                                            ' when it is seven characters with a slash in position
                                            ' 3 and digits around it. Its digits must then read
                                            ' between 10001 and 129999.
                                            If IsNumeric6(value) OrElse _
                                               IsNumeric6(Replace(value, "/", String.Empty, 1, 1)) AndAlso _
                                               Mid(value, 3, 1) = "/" AndAlso Len6(value) = 7 Then
                                                If Val(Replace(value, "/", String.Empty, 1, 1)) < 10001 OrElse _
                                                   Val(Replace(value, "/", String.Empty, 1, 1)) > 129999 Then
                                                    cancelValue = True
                                                End If
                                            Else
                                                cancelValue = True
                                            End If

                                        Case "DD/MM/YY"
                                            ' Full-date masks are validated with IsDate6 and
                                            ' normalised through CDate6 and Str6.
                                            cancelValue = Not IsDate6(value)
                                            If Not cancelValue Then value = Str6(CDate6(value))

                                        Case "DD/MM/YYYY"
                                            cancelValue = Not IsDate6(value)
                                            If Not cancelValue Then value = Str6(CDate6(value))
                                    End Select

                                Case BravoVexDataType.Hour
                                    If _
                                        IsNumeric6(value) _
                                        OrElse IsNumeric6(Replace(value, ":", String.Empty)) _
                                    Then
                                        ' Colons are removed first, so "12:30" and "1230" are
                                        ' checked the same way. Each part is tested through a
                                        ' zero-padded Format6. Example: 1275 under "HH:MM" formats
                                        ' as "12:75", and minutes 75 > 59 cancels.
                                        value = Replace(value, ":", String.Empty)
                                        Select Case Me.Mask
                                            Case "HH"
                                                cancelValue = Val(value) < 0 OrElse Val(value) > 23
                                            Case "MM", "SS"
                                                cancelValue = Val(value) < 0 OrElse Val(value) > 59
                                            Case "HH:MM"
                                                cancelValue = Val(value) < 0 OrElse Val(value) > 2359 OrElse _
                                                              Val(Strings.Right(Format6(value, "00:00"), 2)) > 59
                                            Case "MM:SS"
                                                cancelValue = Val(value) < 0 OrElse Val(value) > 5959 OrElse _
                                                              Val(Strings.Right(Format6(value, "00:00"), 2)) > 59
                                            Case "HH:MM:SS"
                                                cancelValue = Val(value) < 0 OrElse Val(value) > 235959 OrElse _
                                                              Val(Mid(Format6(value, "00:00:00"), 4, 2)) > 59 _
                                                              OrElse Val(Strings.Right(Format6(value, "00:00:00"), 2)) > 59
                                        End Select
                                    Else
                                        cancelValue = True
                                    End If

                            End Select
                        End With

                        ' On failure, ValidationError gets result by reference. If the handler
                        ' leaves it equal to value, the previous m_text is restored and the loop
                        ' ends. Otherwise the handler's text is validated on the next pass.
                        If cancelValue Then
                            VBLibrary.Events.VB6ByrefStringEventDispatcher.Raise(Me, "ValidationError", result)
                            If result = value Then
                                value = m_text
                                cancelValue = False
                            Else
                                value = result
                            End If
                        End If

                    End If
                End If


            Loop While cancelValue

            ' m_text keeps the validated, unformatted value. The mask formatting below only
            ' affects what txtNormal displays.
            m_text = value

            zzzUpdateText()

            ' Formateo directamente la mascara
            If Not String.IsNullOrEmpty(Mask) Then

                ' Display formatting runs only when a mask is set, and works on the trimmed value.
                value = Trim(value)

                With Me
                    Select Case .DataType
                        Case BravoVexDataType.Alphanumeric
                            If String.IsNullOrEmpty(.Mask) Then Exit Select
                            Dim formatoFinal As String
                            ' In VB6-style format strings, a leading "!" fills placeholders from
                            ' left to right. It is added unless the alignment is Right.
                            formatoFinal = zzzFixMask(.Mask)
                            formatoFinal = zzzConvertToSpacedMask(formatoFinal)
                            If Alignment <> BravoVexAlignment.Right Then
                                formatoFinal = "!" + formatoFinal
                            End If

                            ' While the inner text box has focus at run time, the value is
                            ' formatted once. Otherwise it is first spread over one "@"
                            ' placeholder per mask character, then formatted again and trimmed.
                            If zzzIsRunTime() AndAlso GetFocus = txtNormal.Handle Then
                                value = Format6(value, formatoFinal)
                            Else
                                Dim formatoSegundo As String = String6(Len6(Mask), "@")
                                value = Trim(Format6(
                                        Format6(value, formatoSegundo),
                                        formatoFinal))
                            End If


                        Case BravoVexDataType.Numeric
                            ' Thousand and number formatting is skipped while the control is the
                            ' form's active control, so the user edits the raw number. It is also
                            ' skipped for a zero kept as string with ConsiderNumberAsString.
                            If _
                                (IsNumeric(value) AndAlso Val(value) = 0 AndAlso .ConsiderNumberAsString) _
                                OrElse ControlsUtil.RealActiveControl(ParentForm) Is Me _
                            Then
                            Else
                                value = zzzFormatThousand(zzzFormat(value))
                            End If

                        Case BravoVexDataType.Date
                            If String.IsNullOrEmpty(value) Then Exit Select
                            Select Case .Mask
                                Case "DD", "MM", "YY"
                                    value = Format6(value, "00")
                                Case "YYYY"
                                    value = Format6(value, "0000")
                                ' zzzRemoveNumberFormat runs before Format6, so values that
                                ' already contain separators are reformatted. Example: 512 under
                                ' "DD/MM" shows as "05/12".
                                Case "DD/MM", "MM/YY"
                                    value = zzzRemoveNumberFormat(value)
                                    value = Format6(value, "00/00")
                                Case "MM/YYYY"
                                    value = zzzRemoveNumberFormat(value)
                                    value = Format6(value, "00/0000")
                                Case "DD/MM/YY"
                                    value = Format6(value, "DD/MM/YY")
                                Case "DD/MM/YYYY"
                                    value = Format6(value, "DD/MM/YYYY")
                            End Select

                        Case BravoVexDataType.Hour
                            If Not String.IsNullOrEmpty(value) Then
                                value = zzzRemoveNumberFormat(value)
                                Select Case Me.Mask
                                    Case "HH", "MM", "SS"
                                        value = Format6(value, "00")
                                    Case "HH:MM", "MM:SS"
                                        value = Format6(value, "00:00")
                                    Case "HH:MM:SS"
                                        value = Format6(value, "00:00:00")
                                End Select
                            End If
                    End Select
                End With

            End If

            'Finalmente, si en modo diseño el texto está vacío pongo la máscara
            If Not zzzIsRunTime() AndAlso String.IsNullOrEmpty(value) Then
                value = Mask
            End If

            ' txtNormal receives the formatted text, while Text keeps returning m_text.
            txtNormal.Text = value
        End Set
    End Property


    ''' <summary>
    ''' Exposes the inner text box itself, so callers can work with it directly. It is hidden from
    ''' the designer and from code completion.
    ''' </summary>
    <Browsable(False)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property TextBox As VB6TextBox Implements ISUMask.TextBox
        Get
            Return txtNormal
        End Get
    End Property

    <DefaultValue(False)>
    Public Property ThousandDelimiter() As Boolean Implements ISUMask.ThousandDelimiter
        Get
            Return m_thousandDelimiter
        End Get
        Set(ByVal value As Boolean)
            ' Only Numeric controls keep a true value. DataType must already be Numeric when this
            ' is set, or the setting is lost.
            If DataType <> BravoVexDataType.Numeric Then
                value = False
            End If
            m_thousandDelimiter = value
        End Set
    End Property

    <DefaultValue(BravoVexButton.LookUp)>
    Public Property Version() As BravoVexButton
        Get
            Return m_version
        End Get
        Set(value As BravoVexButton)
            ' The button image is redrawn only when the value actually changes.
            If (m_version <> value) Then
                m_version = value
                zzzUpdatePicture()
            End If
        End Set
    End Property

#End Region


#Region "Methods"

    ''' <summary>
    ''' Aplica de forma global los ajustes de visualización en los controles tipo máscara.
    ''' </summary>
    ''' <param name="parSettings">Ajustes a aplicar.  Si es nulo, se establecerán los valores por defecto.</param>
    ''' <remarks></remarks>
    Public Shared Sub ApplyGlobalSettings(ByVal parSettings As BravoVexSettings)
        ' A null argument installs a new default BravoVexSettings. s_settings is shared, so every
        ' control of this type is affected.
        If parSettings Is Nothing Then
            parSettings = New BravoVexSettings
        End If
        s_settings = parSettings
    End Sub

    ''' <summary>
    ''' Aplica determinados ajustes de visualización al control.
    ''' </summary>
    ''' <param name="parSettings">Ajustes a aplicar.  Si es nulo, se usarán los ajustes globales.</param>
    ''' <remarks></remarks>
    Public Sub ApplySettings(ByVal parSettings As BravoVexSettings)
        ' Stores the settings for this instance only and accepts null as given.
        m_settings = parSettings
    End Sub

    ''' <summary>
    ''' Vacía el contenido del control.  Equivalente a poner la propiedad Text a vacío.
    ''' </summary>
    ''' <remarks>Para borrar un campo, es preferible este método a poner la propiedad Text a vacío porque
    ''' cuando se modifica Text, algunos tipos de datos cambian la propiedad formateando el contenido del control,
    ''' por ejemplo añadiendo el separador de miles.<br />
    ''' No sería adecuado que al borrar un campo se produjera y grabara algún error en la base de datos.
    ''' </remarks>
    Public Sub Clear() Implements ISUMask.Clear
        ' Assigning an empty string goes through the Text setter. Empty input skips validation, so
        ' no ValidationError is raised.
        Text = String.Empty
        Description = String.Empty
    End Sub

    ''' <summary>
    ''' Does nothing and does not call the base implementation.
    ''' </summary>
    Protected Overrides Sub BeginInit()
    End Sub

    Protected Overrides Sub EndInit()
        ' The picture and the shared context menu are applied only when the control is not still
        ' initialising. The base EndInit runs in both cases.
        If Not ObjectIsInitializing Then
            zzzUpdatePicture()
            txtNormal.ContextMenuStrip = s_context

        End If
        MyBase.EndInit()
    End Sub

    ''' <summary>
    ''' Shadows the base Refresh so the inner text box is redrawn along with the control.
    ''' </summary>
    Public Shadows Sub Refresh()

        MyBase.Refresh()
        txtNormal.Refresh()

    End Sub

    ''' <summary>
    ''' Muestra un globo de ayuda asociado al control
    ''' para explicar al usuario que es obligatorio completar el campo.
    ''' </summary>
    ''' <param name="parText">Texto a visualizar en el globo</param>
    ''' <remarks>El globo desaparecerá pasados 2000 ms</remarks>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Sub Requires(ByVal parText As String)
        ' The pink background is not reset here. It stays until other code changes BackColor.
        txtNormal.BackColor = Color.LightPink
        tttRequires.Active = True
        tttRequires.Show(parText, txtNormal, 2000)
    End Sub

    Public Sub SelectAll()
        ' Text is selected only while the control holds focus.
        If ContainsFocus Then txtNormal.SelectAll()
    End Sub

#End Region

#Region "cmdArrow"

    Private Sub cmdHelpButton_Click() Handles cmdHelpButton.Click
        ' The inner text box takes focus before the click is queued, so the queued action runs
        ' with focus in the control.
        If GetFocus <> txtNormal.Handle Then
            txtNormal.SetFocus()
        End If
        zzzQueueClickButton()
    End Sub

    Private Sub cmdHelpButton_MouseDown(
        ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single
        ) Handles cmdHelpButton.MouseDown

        ' The button's Left and Top are passed along with the original arguments, so the control's
        ' own MouseDown is raised with the button's position. The MouseMove and MouseUp handlers
        ' below forward their events the same way.
        zzzRaiseMouseDown(cmdHelpButton.Left, cmdHelpButton.Top, Button, Shift, X, Y)

    End Sub

    Private Sub cmdHelpButton_MouseMove(
        ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single
        ) Handles cmdHelpButton.MouseMove

        zzzRaiseMouseMove(cmdHelpButton.Left, cmdHelpButton.Top, Button, Shift, X, Y)

    End Sub

    Private Sub cmdHelpButton_MouseUp(
        ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single
        ) Handles cmdHelpButton.MouseUp

        zzzRaiseMouseUp(cmdHelpButton.Left, cmdHelpButton.Top, Button, Shift, X, Y)


    End Sub

#End Region

    Private Sub lblCaption_Click() Handles lblCaption.Click
        ' A click on the caption label is raised as the control's own Click event.
        VBLibrary.Events.VB6EventDispatcher.Raise(Me, "Click")
    End Sub

End Class
