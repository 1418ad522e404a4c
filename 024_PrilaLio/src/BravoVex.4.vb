' Handles keystroke editing and display formatting for a masked text box. One handler rewrites
' txtNormal's text and caret for each key against the mask, and helper functions format numeric,
' date and hour values and insert thousand separators. During editing, "&" marks an editable slot
' and every other mask character is a fixed literal; numeric masks have their "#" and "0" slots
' turned into "&" first. Deleted characters are marked with Chr(127), squeezed out and replaced by
' a trailing space so the text keeps its length, and the result is reformatted through
' zzzRemoveTextFormat, zzzFixMask and VB6Methods.Format6. Number text uses "," as its decimal mark
' and "." for thousands, while number masks mark the decimal position with ".".
Option Strict Off
Option Explicit On

Imports VBLibrary
Imports VB = Microsoft.VisualBasic

Partial Public Class BravoVex
    Inherits SUUserControl
    Implements ISUMask

    ''' <summary>
    ''' Processes one key against the mask and reports back through the ByRef arguments. KeyAscii =
    ''' -1 means only a key-down code was passed. Setting KeyAscii to 0 stops the box from inserting
    ''' the character itself. Every editing path ends at zzzFormatText, which sets the caret to
    ''' parCursor + parOffset + 1, so each branch adjusts those two values to produce the caret it
    ''' wants.
    ''' </summary>
    Private Sub zzzKeyDownAlpha(
            Optional ByRef KeyCode As Short = -1,
       Optional ByRef KeyAscii As Short = -1)

        Dim parMask As String
        Dim parCursor As Short
        Dim parPosAux As Short
        Dim parOffset As Short
        Dim parText As String

        parMask = ""
        parText = ""

        While True

            If String.IsNullOrEmpty(Me.Mask) Then
                ' Without a mask, MaxLength is the only rule kept: a typed character at full
                ' length with nothing selected is swallowed. Backspace, key-down calls (-1) and
                ' typing over a selection leave the sub without change.
                If Me.MaxLength <> 0 AndAlso VB6Methods.Len6(txtNormal.Text) = Me.MaxLength AndAlso KeyAscii <> -1 AndAlso KeyAscii <> Keys.Back AndAlso txtNormal.SelLength <= 0 Then
                    'se a máscara está vazia, mas o MaxLength foi preenchido, não deixa ultrapassar o tamanho máximo
                    KeyAscii = 0
                    Return
                Else
                    Exit Sub
                End If
            End If

            parMask = Me.Mask

            ' In numeric masks, "#" and "0" become "&", so digit slots take part in the
            ' slot/literal logic below; the digits-only check comes later.
            If Me.DataType = BravoVexDataType.Numeric Then
                'transforma a maskara em alfanumerica para que todos os caracteres possam ser digitados caracteres
                While InStr(parMask, "#") > 0
                    Mid(parMask, InStr(parMask, "#"), 1) = "&"
                End While
                While InStr(parMask, "0") > 0
                    Mid(parMask, InStr(parMask, "0"), 1) = "&"
                End While
            End If

            parText = txtNormal.Text
            ' parCursor is the caret's 0-based index, so the character just after the caret is
            ' Mid(parMask, parCursor + 1, 1).
            parCursor = txtNormal.SelStart
            parOffset = 0

            ' Enter is swallowed and never reaches the text.
            If KeyAscii = Keys.Enter Then
                KeyAscii = 0
                Exit Sub

            ElseIf KeyAscii = -1 Then 'SE KeyAscii FOI ZERADO NO KeyDown, ENTÃO IRÁ TRATAR A TECLA PRESSIONADA

                'DELETE
                If KeyCode = Keys.Delete Then
                    KeyCode = 0
                    KeyAscii = 0
                    If String.IsNullOrEmpty(parText) Then Exit Sub

                    ' When the character after the caret is a literal, Delete only steps over it
                    ' and leaves the text alone.
                    If Mid(parMask, parCursor + 1, 1) <> "&" Then
                        Me.txtNormal.SelStart += 1
                        Exit Sub
                    Else
                        ' If the whole text is selected, the box is simply emptied without
                        ' reformatting.
                        If VB6Methods.Len6(txtNormal.Text) = txtNormal.SelLength Then
                            txtNormal.Text = String.Empty
                            Exit Sub
                        End If
                        ' Marks the character after the caret, or every selected character, with
                        ' Chr(127) for removal. The decrement below and the +1 at zzzFormatText
                        ' leave the caret where it was.
                        For parPos As Integer = parCursor + 1 To parCursor + If(txtNormal.SelLength = 0, 1, txtNormal.SelLength)
                            Mid(parText, parPos, 1) = Chr(127)
                        Next parPos
                        parCursor -= 1
                    End If
                    GoTo zzzFormatText
                End If
                Exit Sub

            ElseIf KeyAscii = Keys.Back Then 'BACKSPACE

                KeyAscii = 0
                ' Backspace does nothing at the very start with no selection, or on empty text.
                If (parCursor <= 0 AndAlso txtNormal.SelLength <= 0) OrElse String.IsNullOrEmpty(parText) Then Exit Sub
                If parCursor > 0 Then
                    ' With no selection, this checks the character left of the caret; with a
                    ' selection, it checks the first selected one. If that is a literal, the caret
                    ' just moves one step left.
                    If Mid(parMask, parCursor + If(txtNormal.SelLength = 0, 0, 1), 1) <> "&" Then
                        Me.txtNormal.SelStart -= 1
                        Exit Sub
                    End If
                End If
                ' Marks only editable slots in the range for removal, so fixed literals inside a
                ' selection survive.
                For parPos As Integer = parCursor + If(txtNormal.SelLength = 0, 0, 1) To parCursor + txtNormal.SelLength
                    If Mid(parMask, parPos, 1) = "&" Then
                        Mid(parText, parPos, 1) = Chr(127)
                    End If
                Next parPos

                ' Counts the literals directly left of the deleted slot as a negative offset, so
                ' the caret jumps back over them. For example, with mask "&&-&&" and the caret at
                ' 4: slot 4 is marked, Mid(mask,3,1) is "-", so parOffset becomes -1. The new
                ' caret is 4 - 2 - 1 + 1 = 2, left of the dash.
                If parCursor - 1 > 0 AndAlso txtNormal.SelLength = 0 AndAlso Mid(parMask, parCursor - 1, 1) <> "&" Then
                    parPosAux = parCursor - 1
                    While Mid(parMask, parPosAux, 1) <> "&" AndAlso parPosAux <> 0
                        parOffset -= 1
                        parPosAux -= 1
                        If parPosAux = 0 Then Exit While
                    End While
                End If
                ' Subtracts 2 with no selection (the caret moves one left) or 1 with a selection
                ' (the caret stays at the selection start), before the +1 at zzzFormatText.
                parCursor -= 2 - If(txtNormal.SelLength = 0, 0, 1)
                GoTo zzzFormatText

            ElseIf KeyAscii >= 1 AndAlso KeyAscii <= 26 Then
                'teclas control A-Z ("control" de A-Z produz os códigos de 1 até 26)

                KeyAscii = 0
                ' Ctrl+A to Ctrl+Z arrive as codes 1 to 26 and are swallowed.
                Exit Sub

                'CASO NÃO SEJA UMA TECLA DELETE OU BACKSPACE, mas não há seleção,
                'então A VARIÁVEL KeyAscii NÃO ESTÁ INDICANDO UM CARACTERE PARA O TEXT,
                'MAS SE ESTIVER HAVENDO UMA SELEÇÃO COM OS DOUBLE CLICKs DO MOUSE,
                'VAI FICAR SENDO TRATADO ABAIXO, PARA CASOS DE SELEÇÃO, AINDA QUE KeyAscii = 0
            ElseIf txtNormal.SelLength <= 0 Then

                ' Without a selection, a printable key goes straight to the typing code after the
                ' loop.
                Exit While
            End If

            'TRECHO QUANDO TEM SELEÇÃO E SERÃO ELIMINADOS CARACTERES
            For parPos As Integer = parCursor + 2 To parCursor + txtNormal.SelLength
                ' With a selection, the first selected character is kept, because the typed key
                ' will overwrite it. Only the remaining selected slots are marked for removal.
                If Mid(parMask, parPos, 1) = "&" Then
                    Mid(parText, parPos, 1) = Chr(127)
                End If
            Next parPos

            parCursor -= 1
            parText = zzzRemoveTextFormat(parText, parMask)

            'Mantém o alinhamento do texto de acordo com a máscara na escolha
            'de seleções dos caracteres fixos da máscara pelo mouse

            While InStr(parText, Chr(127)) > 0
                ' Squeezes out one marked character and pads with a space. For example, "AB" &
                ' Chr(127) & "D" becomes "ABD ".
                parText = VB.Left(parText, InStr(parText, Chr(127)) - 1) & VB.Right(parText, VB6Methods.Len6(parText) - InStr(parText, Chr(127))) & " "
            End While

            parText = VB6Methods.Format6(parText, zzzFixMask(parMask), 0, 0)
            txtNormal.Text = parText
            ' Rewriting the text and caret here is followed by another loop pass, which reaches
            ' the typing code once SelLength is 0.
            txtNormal.SelStart = parCursor + parOffset + 1
        End While

        ' An empty box is filled with the mask's layout, with spaces in the slots, and the caret
        ' goes to the first slot. For example, mask "&&-&&" gives "  -  " with parCursor 0.
        If String.IsNullOrEmpty(parText) Then
            parText = parMask
            While InStr(parText, "&") <> 0
                Mid(parText, InStr(parText, "&"), 1) = " "
            End While
            parCursor = InStr(parMask, "&") - 1
        End If


        ' A key typed at the end of the text is swallowed. Numeric fields also reject anything but
        ' 0 to 9.
        If KeyAscii <> 0 Then
            'não deixa ultrapassar o tamanho máximo
            If VB6Methods.Len6(parText) = parCursor Then
                KeyAscii = 0
                Exit Sub
            End If

            If Me.DataType = BravoVexDataType.Numeric Then
                If InStr("1234567890", CStr(VB6VariantMethods.Chr6(KeyAscii))) = 0 Then
                    KeyAscii = 0
                    Exit Sub
                End If
            End If
        End If

        'Se se não é campo alfanúmero faz do KeyRight
        If Mid(parMask, parCursor + 1, 1) <> "&" Then
            ' If the caret sits before a literal, it moves to the next "&" slot. If no slot
            ' follows, the key is dropped.
            parPosAux = InStr(txtNormal.SelStart + 1, parMask, "&")
            If parPosAux = 0 Then
                KeyAscii = 0
                Exit Sub
            End If
            txtNormal.SelStart = parPosAux - 1
            parCursor = txtNormal.SelStart
        End If

        'MOSTRA OS CARACTERES DIGITADOS E FORMATA EM CONFORMIDADE A MÁSCARA
        If KeyAscii > 0 Then

            If Mid(parMask, parCursor + 1, 1) <> "&" Then
                KeyAscii = 0
                Exit Sub
            End If

            ' Typing overwrites the slot in place rather than inserting, so the text length stays
            ' equal to the mask's.
            Mid(parText, parCursor + 1, 1) = CStr(VB6VariantMethods.Chr6(KeyAscii))

            ' Counts the literals right after the typed slot so the caret skips past them. For
            ' example, mask "&&-&&" typed at parCursor 1: Mid(mask,3,1) is "-", so parOffset is 1
            ' and the caret becomes 3, after the dash.
            parPosAux = parCursor + 1
            While Mid(parMask, parPosAux + 1, 1) <> "&" AndAlso VB6Methods.Len6(parMask) >= parPosAux
                parOffset += 1
                parPosAux = parPosAux + 1
            End While
        End If

zzzFormatText:

        ' Shared exit for Delete, Backspace and typing. It strips the mask literals, drops
        ' Chr(127) markers with trailing-space padding, formats again and places the caret.
        parText = zzzRemoveTextFormat(parText, parMask)

        'Mantém o alinhamento do texto de acordo com a máscara na escolha
        'de seleções dos caracteres fixos da máscara pelo mouse

        While InStr(parText, Chr(127)) > 0
            parText = VB.Left(parText, InStr(parText, Chr(127)) - 1) & Mid(parText, InStr(parText, Chr(127)) + 1) & " "
        End While
        parText = VB6Methods.Format6(parText, zzzFixMask(parMask), 0, 0)
        txtNormal.Text = parText
        txtNormal.SelStart = parCursor + parOffset + 1
        ' Cleared so the box never inserts the key on its own; the text has already been rebuilt
        ' above.
        KeyAscii = 0
    End Sub

    ''' <summary>
    ''' Builds the display form of a value by DataType, returning the input untouched when it or the
    ''' mask is empty. Date and hour masks not listed below leave the digits unformatted.
    ''' </summary>
    Private Function zzzFormat(ByVal parText As String) As String
        Dim parZeroFill As Boolean

        If String.IsNullOrEmpty(parText) OrElse String.IsNullOrEmpty(Me.Mask) Then
            zzzFormat = parText
        Else
            Select Case Me.DataType
                Case BravoVexDataType.Alphanumeric
                    ' The alphanumeric case formats the box's current text, not parText.
                    parText = zzzRemoveTextFormat(txtNormal.Text, Me.Mask)
                    parText = Trim(parText)
                    parText = VB6Methods.Format6(parText, zzzFixMask(Me.Mask), 0, 0)

                Case BravoVexDataType.Numeric
                    ' When m_maskNumerica is set, numeric masks go through zzzFormatNumber.
                    ' Otherwise, the digits are laid into the mask with "#" and "0" treated as "@"
                    ' character slots.
                    If m_maskNumerica Then
                        parText = zzzFormatNumber(parText, zzzFixMask(Me.Mask))
                    Else
                        parText = zzzRemoveNumberFormat(parText)
                        parText = VB6Methods.Format6(parText, zzzFixMask(Replace(Replace(Me.Mask, "#", "@"), "0", "@")), 0, 0)
                        ' Fills blank positions. A "0" slot becomes "0" and turns zero-fill on, so
                        ' any later "#" blank also becomes "0". A "#" blank before that becomes
                        ' vbNullChar and is removed. For example, "  5" under mask "#0#" gives
                        ' null, "0", "5", which yields "05".
                        For parPos As Integer = 1 To VB6Methods.Len6(parText)
                            If Mid(parText, parPos, 1) = " " Then
                                If Mid(Me.Mask, parPos, 1) = "0" OrElse (Mid(Me.Mask, parPos, 1) = "#" AndAlso parZeroFill) Then
                                    Mid(parText, parPos, 1) = "0"
                                    parZeroFill = True
                                ElseIf Mid(Me.Mask, parPos, 1) = "#" AndAlso Not parZeroFill Then
                                    Mid(parText, parPos, 1) = vbNullChar
                                End If
                            End If
                        Next parPos
                        parText = Trim(Replace(parText, vbNullChar, String.Empty))
                    End If

                Case BravoVexDataType.Date
                    parText = zzzRemoveNumberFormat(parText)
                    ' The mask is matched exactly, and each case picks a fixed zero-padded
                    ' picture.
                    Select Case Me.Mask
                        Case "DD", "MM", "YY"
                            parText = VB6Methods.Format6(parText, "00", 0, 0)
                        Case "YYYY"
                            parText = VB6Methods.Format6(parText, "0000", 0, 0)
                        Case "DD/MM", "MM/YY"
                            parText = VB6Methods.Format6(parText, "00/00", 0, 0)
                        Case "MM/YYYY"
                            parText = VB6Methods.Format6(parText, "00/0000", 0, 0)
                        Case "DD/MM/YY"
                            parText = VB6Methods.Format6(parText, "00/00/00", 0, 0)
                        Case "DD/MM/YYYY"
                            parText = VB6Methods.Format6(parText, "00/00/0000", 0, 0)
                    End Select

                Case BravoVexDataType.Hour
                    parText = zzzRemoveNumberFormat(parText)
                    Select Case Me.Mask
                        Case "HH", "MM", "SS"
                            parText = VB6Methods.Format6(parText, "00", 0, 0)
                        Case "HH:MM", "MM:SS"
                            parText = VB6Methods.Format6(parText, "00:00", 0, 0)
                        Case "HH:MM:SS"
                            parText = VB6Methods.Format6(parText, "00:00:00", 0, 0)
                    End Select
            End Select
            zzzFormat = parText
        End If
    End Function

    ''' <summary>
    ''' Fits a number whose decimal mark is "," to a mask whose decimal mark is ".". The decimals
    ''' are cut or zero-padded to the mask's count, the length is aligned to the mask, and leading
    ''' "#" zeros are suppressed.
    ''' </summary>
    Private Function zzzFormatNumber(ByVal parText As String, ByVal parMask As String) As String
        Dim parPos As Integer
        Dim parText2 As String

        parText2 = ""

        '1.5MASCARA E TEXTO PSSUEM VÍRGULAS
        If InStr(parMask, ".") > 0 Then
            If InStr(parText, ",") > 0 Then
                '1.5.1TEXTO TEM NUMERO DE DECIMAIS MAIOR PARA ARRENDODAR CONFORME A MASCARA
                If VB6Methods.Len6(parText) - InStr(parText, ",") > VB6Methods.Len6(parMask) - InStr(parMask, ".") Then
                    ' Cuts extra decimals from the right. For example, mask "###.00" allows 2
                    ' decimals, so "12,345" (3 decimals) becomes Left(text, 6 - 1) = "12,34".
                    parText = VB.Left(parText, VB6Methods.Len6(parText) - ((VB6Methods.Len6(parText) - InStr(parText, ",")) - (VB6Methods.Len6(parMask) - InStr(parMask, "."))))

                    '1.5.2TEXTO TEM NUMERO DE DECIMAIS INFERIOR PARA ARRENDODAR CONFORME A MASCARA
                ElseIf VB6Methods.Len6(parText) - InStr(parText, ",") < VB6Methods.Len6(parMask) - InStr(parMask, ".") Then

                    ' Pads missing decimals with zeros. For example, "12,3" becomes "12,30" under
                    ' 2 decimals.
                    parText &= VB6Methods.String6(VB6Methods.Len6(parMask) - InStr(parMask, ".") - (VB6Methods.Len6(parText) - InStr(parText, ",")), "0")
                End If

                '1.6TEXTO NÃO POSSUI VÍRGULAS
            Else
                ' Text without "," gets "," plus one zero per mask decimal.
                parText &= "," & VB6Methods.String6(VB6Methods.Len6(parMask) - InStr(parMask, "."), "0")
            End If

            '2MASCARA NÃO POSSUIM VÍRGULAS
        Else
            ' When the mask has no decimals, everything from the "," onward is dropped. Text
            ' starting with "," becomes empty.
            If InStr(parText, ",") > 0 Then
                If InStr(parText, ",") > 1 Then
                    parText = VB.Left(parText, InStr(parText, ",") - 1)
                Else
                    parText = String.Empty
                End If
            End If
        End If

        'txtCampo/MÁSCARA NÃO DIFER
        If VB6Methods.Len6(parText) > VB6Methods.Len6(parMask) Then
            '3.1TEXTO MAIS VELHO (COM MAIS DÍGITOS) QUE A MÁSCARA
            If VB.Left(parText, 1) = "-" AndAlso Me.Sign Then
                ' A leading "-" with Sign on keeps the full text and widens the mask by one "#" so
                ' the sign has a position. Otherwise, only the rightmost digits that fit the mask
                ' are kept.
                parMask = "#" & parMask
            Else
                parText = VB.Right(parText, VB6Methods.Len6(parMask))
            End If

        ElseIf VB6Methods.Len6(parText) < VB6Methods.Len6(parMask) Then
            '3.2MÁSCARA MAIS VELHA (COM MAIS DÍGITOS) QUE O TEXTO
            parText = VB6Methods.String6(VB6Methods.Len6(parMask) - VB6Methods.Len6(parText), "0") & parText

        End If

        ' Walks right to left. A "." position yields ",", a "#" position turns "0" into a space,
        ' and other positions copy the text character.
        For parPos = VB6Methods.Len6(parMask) To 1 Step -1
            If Mid(parMask, parPos, 1) = "." Then
                parText2 = "," & parText2
            ElseIf Mid(parMask, parPos, 1) = "#" Then
                If Mid(parText, parPos, 1) = "0" Then
                    parText2 = " " & parText2
                Else
                    parText2 = Mid(parText, parPos, 1) & parText2
                End If
            Else
                If Mid(parText, parPos, 1) = "0" Then
                    parText2 = "0" & parText2
                Else
                    parText2 = Mid(parText, parPos, 1) & parText2
                End If
            End If
        Next parPos
        ' Only the leading spaces from suppressed zeros are trimmed; any inner spaces become "0"
        ' again. For example, mask "##0.00" with "5,5": padded to "5,50", then "005,50", giving "
        ' 5,50" and finally "5,50".
        parText = LTrim(parText2)

        parText = Replace(parText, " ", "0")

        zzzFormatNumber = parText
    End Function
    ''' <summary>
    ''' Inserts "." every three integer digits for numeric fields with ThousandDelimiter set. Blank
    ''' text and any other data type or setting are returned unchanged.
    ''' </summary>
    Private Function zzzFormatThousand(ByVal parText As String) As String

        Dim parPos As Short
        Dim parPos2 As Integer
        Dim parTextAux As String

        If String.IsNullOrWhiteSpace(parText) Then
            zzzFormatThousand = parText
            Exit Function
        End If

        If Me.DataType = BravoVexDataType.Numeric Then
            If Me.ThousandDelimiter Then
                ' Text that already contains "." is taken as already grouped.
                If InStr(parText, ".") > 0 Then
                    'não formatar se o texto já veio formatado de fora
                    zzzFormatThousand = parText
                    Exit Function
                ElseIf m_maskNumerica Then

                    Dim parNumber As String = parText
                    Dim hasSign As Boolean = (Me.Sign AndAlso VB.Left(parNumber, 1) = "-")

                    If hasSign Then
                        parNumber = Mid(parNumber, 2)
                    End If

                    ' parPos becomes the count of integer digits: the characters before ",", the
                    ' whole length when there is no ",", or 0 when "," comes first.
                    parPos = InStr(parNumber, ",")

                    If parPos < 1 Then
                        parPos = VB6Methods.Len6(parNumber)
                    ElseIf parPos > 1 Then
                        parPos = VB6Methods.Len6(VB.Left(parNumber, parPos - 1))
                    Else
                        parPos = 0
                    End If

                    parPos -= 3
                    If parPos > 0 Then
                        ' Starts from the last three integer digits plus the decimals, then
                        ' prepends earlier groups. For example, "1234567,89" has 7 integer digits
                        ' and parPos 4, giving "567,89", then "234.567,89", then "1.234.567,89".
                        parText = Mid(parNumber, parPos + 1, 3 + VB6Methods.Len6(parNumber) - parPos)

                        For parPos2 = parPos To 1 Step -3
                            If parPos2 > 3 Then
                                parText = Mid(parNumber, parPos2 - 2, 3) & "." & parText
                            Else
                                parText = Mid(parNumber, 1, parPos2) & "." & parText
                            End If
                        Next parPos2

                        If hasSign Then
                            parText = "-" & parText
                        End If
                    End If
                Else
                    '2.AUTOMÁTICO OU NUMÉRICO
                    'PRIMERO ACHO POSIÇÃO DO ULTIMO NÚMERO + UNO (P/ ACHAR SEPARADORES)
                    parPos = 1
                    ' Counts the leading ASCII digits (48 to 57); the first other character ends
                    ' the integer part. A leading "-" therefore gives a count of 0 and no
                    ' grouping.
                    While Asc(Mid(parText, parPos, 1)) >= 48 AndAlso Asc(Mid(parText, parPos, 1)) <= 57
                        parPos = parPos + 1
                        If parPos > VB6Methods.Len6(parText) Then Exit While
                    End While

                    parPos = parPos - 1
                    parTextAux = parText
                    'AGREGA SEPARADORES DE MILHARES
                    If parPos > 3 Then
                        'PEGO A PARTE DECIMAL PARA MONTAR DEPOIS LA PARTE COM MIL SEPARADORES
                        parText = VB.Right(parText, VB6Methods.Len6(parText) - parPos + 3)
                        ' For example, with "12345": 5 digits, the tail is Right(text, 3) = "345",
                        ' parPos2 is 2, and the result is "12" & "." & "345" = "12.345".
                        For parPos2 = parPos - 3 To 1 Step -3
                            If parPos2 >= 3 Then
                                parText = Mid(parTextAux, parPos2 - 2, 3) & "." & parText
                            Else
                                parText = VB.Left(parTextAux, parPos2) & "." & parText
                            End If
                        Next parPos2
                    End If
                End If
            End If
        End If
        zzzFormatThousand = parText
    End Function
    ''' <summary>
    ''' Returns True only if every mask character is "#", "0" or ","; an empty mask returns True.
    ''' </summary>
    Private Function zzzIsNumeric(ByVal parMask As String) As Boolean

        Dim parPos As Integer

        For parPos = 0 To VB6Methods.Len6(parMask) - 1
            Select Case parMask.Chars(parPos)
                Case "#"c, "0"c, ","c                     'SOMENTE MEXO COM ISSO.
                Case Else
                    Return False
            End Select
        Next


        Return True

    End Function
    Private Function zzzIsRunTime() As Boolean
        ' True outside the designer: either no Ambient object exists or the host reports user
        ' mode.
        zzzIsRunTime = Ambient Is Nothing OrElse Ambient.UserMode
    End Function
    Private Function zzzIsValidHour(ByVal parText As String, ByRef KeyAscii As Short) As Boolean


        ' Compares the first two characters as text. For two digits this orders like the number,
        ' so "24" and above fail and the key is cancelled through KeyAscii.
        If Mid(parText, 1, 2) > "23" Then
            KeyAscii = 0
            zzzIsValidHour = False
        Else
            zzzIsValidHour = True
        End If

    End Function
    Private Function zzzIsValidMinuteAndSecond(ByVal parText As String, ByRef KeyAscii As Short) As Boolean

        ' Checks characters 1-2, 4-5 and 7-8, the fields of an "00:00:00" layout, each against
        ' "59". Any failure cancels the key.
        If (Mid(parText, 1, 2) > "59") OrElse (Mid(parText, 4, 2) > "59") OrElse (Mid(parText, 7, 2) > "59") Then
            KeyAscii = 0
            zzzIsValidMinuteAndSecond = False
        Else
            zzzIsValidMinuteAndSecond = True
        End If

    End Function

End Class
