' Handles keys and formatting for a masked text-entry user control that wraps an inner text box,
' txtNormal. Two key routines serve the time masks and the numeric masks. Each is called either
' with a KeyCode from a key-down (KeyAscii left at -1) or with a KeyAscii from a key-press. Each
' edits txtNormal.Text and SelStart directly, and sets the ByRef code to 0 to consume the key or
' leaves it set so the text box applies the key itself. Smaller helpers strip mask formatting,
' thousand dots and leading zeros, convert between twips and the current scale, measure text,
' re-raise events from the inner controls and check pasted text, steered mostly by Mask, DataType
' and Sign.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Math
Imports System.Runtime.InteropServices
Imports VBLibrary
Imports VBLibrary.Events

Partial Public Class BravoVex
    Inherits SUUserControl
    Implements ISUMask

    ''' <summary>
    ''' Edits a fixed-width time text (HH, MM, SS, HH:MM, MM:SS or HH:MM:SS) in overwrite style.
    ''' Digits replace the character under the cursor, deletions shift the rest left and pad with
    ''' "0", and separators at indexes 2 and 5 are skipped. The Do loop repeats only when a Delete
    ''' over several characters starts on a separator. The new text is reformatted, cut to Mask
    ''' length and checked with zzzIsValidHour or zzzIsValidMinuteAndSecond before it is written; a
    ''' failed check exits without writing it.
    ''' </summary>
    Private Sub zzzKeyDownHour(Optional ByRef KeyCode As Short = -1, Optional ByRef KeyAscii As Short = -1)
        Dim mbln_Processar As Boolean
        Dim mstr_Texto As String = ""
        Dim mint_PosicaoCursor As Short
        Dim mint_TamanhoSelecao As Short
        Dim mint_Incremento As Short

        Do
            mbln_Processar = False
            mstr_Texto = txtNormal.Text
            mint_PosicaoCursor = txtNormal.SelStart
            mint_TamanhoSelecao = txtNormal.SelLength
            mint_Incremento = 0

            ' A KeyAscii of -1 marks a key-down call, where only Delete is handled; KeyCode is
            ' zeroed so the text box does not delete on its own.
            If KeyAscii = -1 Then 'Delete

                If KeyCode <> Keys.Delete Then Return
                KeyCode = 0

                If String.IsNullOrEmpty(mstr_Texto) Then Return 'Nao existe mascara

                ' SelStart 2 and 5 sit just before a ':'. The cursor steps over it, and a longer
                ' selection is shortened by one and run again through the loop as a Delete from
                ' the next digit.
                If (mint_PosicaoCursor = 2 OrElse mint_PosicaoCursor = 5) Then 'Delete Cursor no separador

                    txtNormal.SelStart += 1
                    If mint_TamanhoSelecao > 1 Then
                        txtNormal.SelLength = mint_TamanhoSelecao - 1
                        KeyCode = Keys.Delete
                        mbln_Processar = True
                    Else
                        Return
                    End If
                Else
                    If txtNormal.SelLength = VB6Methods.Len6(txtNormal.Text) Then 'Todo o texto selecionado, zera o mask
                        txtNormal.Text = String.Empty
                        Exit Sub
                    End If
                    ' Removes the character at the cursor and appends "0", so later digits shift
                    ' left across the separator: "12:34" with the cursor at 0 becomes "2:340",
                    ' which is then re-split into fields. The cursor is lowered by one because the
                    ' final SelStart adds one back, which leaves it in place.
                    mstr_Texto = Strings.Left(mstr_Texto, mint_PosicaoCursor) & Mid(mstr_Texto, mint_PosicaoCursor + 2,
                                VB6Methods.Len6(mstr_Texto)) & "0"
                    mint_PosicaoCursor = mint_PosicaoCursor - 1
                    KeyAscii = 0
                End If
            ElseIf KeyAscii = Keys.Back Then 'Backspace

                If txtNormal.SelLength = VB6Methods.Len6(txtNormal.Text) Then 'Todo o texto selecionado, zera o mask
                    txtNormal.Text = String.Empty
                    Exit Sub
                End If

                If String.IsNullOrEmpty(mstr_Texto) Then Return 'Nao existe mascara

                ' SelStart 3 and 6 are just after a ':', so Backspace there only moves the cursor
                ' back over the separator.
                If (mint_PosicaoCursor = 3 OrElse mint_PosicaoCursor = 6) Then 'BackSpace Cursor no separador
                    txtNormal.SelStart -= 1
                    Exit Sub
                ElseIf mint_PosicaoCursor > 0 Then
                    ' Removes the character before the cursor and pads with "0". The final
                    ' SelStart is pos - 2 + increment + 1, so the cursor ends one place left; from
                    ' index 4 or 7 the extra -1 puts it before the separator, e.g. from 4 it lands
                    ' on 2.
                    mstr_Texto = Strings.Left(mstr_Texto, mint_PosicaoCursor - 1) & Mid(mstr_Texto, mint_PosicaoCursor + 1,
                                VB6Methods.Len6(mstr_Texto)) & "0"
                    If mint_PosicaoCursor = 4 OrElse mint_PosicaoCursor = 7 Then mint_Incremento = -1
                    mint_PosicaoCursor = mint_PosicaoCursor - 2
                    KeyAscii = 0
                Else
                    Return
                End If
            ElseIf KeyAscii = 0 OrElse Not (InStr("1234567890", VB6VariantMethods.Chr6(KeyAscii)) = 0) Then
                If (mint_PosicaoCursor = 2 OrElse mint_PosicaoCursor = 5) Then 'Cursor no separador
                    txtNormal.SelStart += 1
                    mint_PosicaoCursor = txtNormal.SelStart
                End If
                If txtNormal.SelLength = VB6Methods.Len6(Mask) Then 'Todo o texto selecionado, recomeça
                    txtNormal.Text = String.Empty
                    mstr_Texto = String.Empty
                    mint_PosicaoCursor = 0
                End If

                If VB6Methods.Len6(mstr_Texto) = 0 Then 'Monta o mask inicial
                    Select Case Mask
                        Case "HH"
                            mstr_Texto = "00"
                        Case "MM", "SS"
                            mstr_Texto = "00"
                        Case "HH:MM", "MM:SS"
                            mstr_Texto = "00:00"
                        Case "HH:MM:SS"
                            mstr_Texto = "00:00:00"
                    End Select
                End If
            Else
                'Codigo invalido
                KeyAscii = 0
                Exit Sub
            End If
        Loop While mbln_Processar

        ' The width is fixed, so a character typed with the cursor at the end has no place to
        ' overwrite and is rejected.
        If Not KeyAscii = 0 AndAlso (mint_PosicaoCursor = VB6Methods.Len6(mstr_Texto)) Then 'Fim do Hint,imposibilita a digicacao
            KeyAscii = 0
            Exit Sub
        End If

        ' Overwrites the digit under the cursor. At index 1 or 4, the second digit of a field, the
        ' increment of 1 makes the final SelStart pos + 2, so the cursor jumps the ':' (1 goes to
        ' 3).
        If KeyAscii > 0 Then
            Mid(mstr_Texto, mint_PosicaoCursor + 1, 1) = VB6VariantMethods.Chr6(KeyAscii)
            If (mint_PosicaoCursor = 1 OrElse mint_PosicaoCursor = 4) Then 'Acabo de digitar o ultimo numero da hora
                mint_Incremento = 1
            End If
        End If

        ' With several characters selected, the selected ones after the typed digit are dropped
        ' and SelLength - 1 zeros are appended, so the width stays the same.
        If txtNormal.SelLength > 1 Then mstr_Texto = Strings.Left(mstr_Texto, mint_PosicaoCursor + 1) & Strings.Right(mstr_Texto, VB6Methods.Len6(mstr_Texto) - mint_PosicaoCursor - txtNormal.SelLength) & VB6Methods.String6(txtNormal.SelLength - 1, "0") 'Preenche o Resto com Zeros
        ' Separators are stripped and the digits re-split into fields for the mask, then cut to
        ' Mask length; single-field masks get no separator.
        mstr_Texto = zzzRemoveNumberFormat(mstr_Texto)
        Select Case Mask
            Case "HH:MM"
                mstr_Texto = VB6Methods.Format6(mstr_Texto, "&&:&&")
            Case "MM:SS"
                mstr_Texto = VB6Methods.Format6(mstr_Texto, "&&:&&")
            Case "HH:MM:SS"
                mstr_Texto = VB6Methods.Format6(mstr_Texto, "&&:&&:&&")
        End Select
        mstr_Texto = Strings.Left(mstr_Texto, VB6Methods.Len6(Mask))
        Select Case Mask
            Case "HH"
                If Not zzzIsValidHour(mstr_Texto, KeyAscii) Then Exit Sub
            Case "MM", "SS", "MM:SS"
                If Not zzzIsValidMinuteAndSecond(mstr_Texto, KeyAscii) Then Exit Sub
            Case "HH:MM", "HH:MM:SS"
                If (Not zzzIsValidHour(mstr_Texto, KeyAscii) OrElse
            Not zzzIsValidMinuteAndSecond(mstr_Texto, KeyAscii)) Then Exit Sub
        End Select

        ' The routine writes the text itself and zeroes KeyAscii, so the text box never inserts
        ' the key a second time.
        txtNormal.Text = mstr_Texto
        txtNormal.SelStart = mint_PosicaoCursor + mint_Incremento + 1
        KeyAscii = 0
    End Sub

    ''' <summary>
    ''' Filters keys for a numeric mask made of '#', '0' and ','; non-numeric masks go to
    ''' zzzKeyDownAlpha. The routine mostly decides whether the text box may apply the key. It
    ''' allows the key by leaving KeyAscii or KeyCode unchanged and blocks it by zeroing them. It
    ''' rewrites the text itself only for sign keys, some deletions around the comma and a leading
    ''' comma. The Do loop ends only through Exit Do, once the selection is empty, or by leaving the
    ''' method.
    ''' </summary>
    Private Sub zzzKeyDownNumber(Optional ByRef KeyCode As Short = -1, Optional ByRef KeyAscii As Short = -1)
        Dim mint_TamanhoInteiros As Short
        Dim mint_TamanhoDecimais As Short
        Dim mint_PosicaoPonto As Short
        Dim mstr_MascaraNumerica As String = ""
        Dim mint_PosicaoCursor As Short
        Dim mint_TamanhoSelecao As Short
        Dim mstr_NovoTexto As String = ""

        If Not m_maskNumerica Then
            zzzKeyDownAlpha(KeyCode, KeyAscii)
            Return
        End If

        Do
            mstr_MascaraNumerica = ""
            'Pego apenas a parte numerica da mascara
            For mint_Contador As Integer = 1 To VB6Methods.Len6(Mask)
                Select Case Mid(Mask, mint_Contador, 1)
                    Case "#", "0", ","
                        mstr_MascaraNumerica = mstr_MascaraNumerica & Mid(Mask, mint_Contador, 1)
                End Select
            Next mint_Contador

            ' With "###,##" the comma is at 4, giving 3 integer and 2 decimal places. A leading
            ' "-" moves the comma to 5, giving 4 integer places that include the sign, while
            ' decimals stay 6 - 5 + 1 = 2.
            If (InStr(mstr_MascaraNumerica, ",")) > 0 Then 'Existe decimais
                'Retorna a posição da ponto dentro da mascara
                mint_PosicaoPonto = InStr(mstr_MascaraNumerica, ",")
                'Se for informado o sinal, a posição do ponto desloca uma posição
                If Strings.Left(txtNormal.Text, 1) = "-" Then
                    mint_PosicaoPonto = mint_PosicaoPonto + 1
                End If
                'retorna o tamano dos numeros antes do ponto (inteiro)
                mint_TamanhoInteiros = mint_PosicaoPonto - 1
                'retorna o tamano dos numeros apos o ponto (Decimais)
                mint_TamanhoDecimais = VB6Methods.Len6(mstr_MascaraNumerica) - mint_PosicaoPonto +
                                (If _
                                (Strings.Left(txtNormal.Text, 1) = "-", 1,
                                0))
            Else
                mint_TamanhoInteiros = VB6Methods.Len6(mstr_MascaraNumerica)
                mint_TamanhoDecimais = 0
            End If

            mstr_NovoTexto = txtNormal.Text
            mint_PosicaoCursor = txtNormal.SelStart
            mint_TamanhoSelecao = txtNormal.SelLength

            If KeyAscii = -1 Then 'Delete
                If (KeyCode <> 46) Then Return

                KeyAscii = 0
                If (txtNormal.SelLength = VB6Methods.Len6(txtNormal.Text)) Then 'Todo o texto selecionado, zera o mask
                    txtNormal.Text = String.Empty
                    Exit Sub
                End If

                ' With no selection, a Delete that would remove the comma right after the cursor
                ' is blocked when the remaining characters exceed the integer width, since joining
                ' both parts would not fit. With one integer digit and the cursor at 0, the text
                ' is rewritten here instead.
                If mint_PosicaoCursor < VB6Methods.Len6(mstr_NovoTexto) AndAlso mint_TamanhoSelecao = 0 Then ' Cursor nao é o ultimo caractere
                    If (InStr(mstr_NovoTexto, ",") = mint_PosicaoCursor + 1 AndAlso VB6Methods.Len6(mstr_NovoTexto) - 1 > mint_TamanhoInteiros) Then
                        'Cursor Imediatamente antes da virgula e existe decimais na mascara, mas nao é o ultimo; ou seja, pode apagar o numero
                        KeyCode = 0
                        Exit Sub
                    ElseIf mint_PosicaoCursor = 0 AndAlso InStr(mstr_NovoTexto, ",") = 2 Then
                        'Cursor no inico do Mask
                        txtNormal.Text = "00" & Strings.Right(mstr_NovoTexto, VB6Methods.Len6(mstr_NovoTexto) - 1)
                        Exit Sub
                    End If
                ElseIf mint_PosicaoCursor < VB6Methods.Len6(mstr_NovoTexto) AndAlso mint_TamanhoSelecao > 0 Then ' Algunc cct sera apagado, mas nao o ultimo
                    If InStr(mstr_NovoTexto, ",") >= mint_PosicaoCursor AndAlso InStr(mstr_NovoTexto, ",") <=
                            mint_PosicaoCursor + mint_TamanhoSelecao AndAlso mint_TamanhoInteiros < mint_PosicaoCursor +
                                VB6Methods.Len6(mstr_NovoTexto) -
                                mint_PosicaoCursor - mint_TamanhoSelecao Then
                        KeyCode = 0
                        Exit Sub
                    ElseIf (mint_TamanhoSelecao + 1) = InStr(mstr_NovoTexto, ",") AndAlso
                        mint_PosicaoCursor = If(Strings.Left(txtNormal.Text, 1) = "-", 1, 0) Then
                        txtNormal.Text = (If(Strings.Left(txtNormal.Text, 1) = "-", "-", String.Empty)) & "0" &
                                        Strings.Right(mstr_NovoTexto, VB6Methods.Len6(mstr_NovoTexto) - mint_TamanhoSelecao)
                        KeyCode = 0
                        Exit Sub
                        'Todo teste acima, trata deixar o texto mesmo apos apadar um cct
                    End If
                Else
                    ' The cursor is at the end with nothing to its right, so the Delete is
                    ' consumed.
                    KeyCode = 0
                End If
                ' Delete never reaches the checks below; when not blocked, KeyCode stays Delete
                ' and the text box deletes the characters itself.
                Exit Sub

            ElseIf KeyAscii = 8 Then 'Backspace
                ' With the whole text selected, the Backspace is left to the text box.
                If txtNormal.SelLength = VB6Methods.Len6(txtNormal.Text) Then Return

                If mint_PosicaoCursor > 0 AndAlso mint_TamanhoSelecao = 0 Then ' Se é o ultimo

                    ' A comma just before the cursor is protected in the same way as with Delete.
                    ' With a single integer digit, it is swapped for "0": "5,25" with the cursor
                    ' at 1 becomes "0,25".
                    If InStr(mstr_NovoTexto, ",") = mint_PosicaoCursor AndAlso VB6Methods.Len6(mstr_NovoTexto) - 1 > mint_TamanhoInteiros Then 'Cursor Imediatamente antes da virgula e existe decimais na mascara, mas nao é o ultimo; ou seja, pode apagar o numero

                        KeyAscii = 0
                        Exit Sub
                    ElseIf mint_PosicaoCursor = 1 AndAlso InStr(mstr_NovoTexto, ",") = 2 Then
                        txtNormal.Text = "0" & Strings.Right(mstr_NovoTexto, VB6Methods.Len6(mstr_NovoTexto) - 1)
                        KeyAscii = 0
                        Exit Sub
                    End If
                ElseIf mint_TamanhoSelecao > 0 Then ' Algunc dct sera apagado
                    If InStr(mstr_NovoTexto, ",") >= mint_PosicaoCursor AndAlso InStr(mstr_NovoTexto, ",") <=
                            mint_PosicaoCursor + mint_TamanhoSelecao AndAlso mint_TamanhoInteiros < mint_PosicaoCursor +
                                VB6Methods.Len6(mstr_NovoTexto) -
                                mint_PosicaoCursor - mint_TamanhoSelecao Then
                        KeyAscii = 0
                        Exit Sub
                    ElseIf (mint_TamanhoSelecao + 1) = InStr(mstr_NovoTexto, ",") AndAlso
                        mint_PosicaoCursor = If(Strings.Left(txtNormal.Text, 1) = "-", 1, 0) Then
                        txtNormal.Text = (If(Strings.Left(txtNormal.Text, 1) = "-", "-", String.Empty)) & "0" &
                                        Strings.Right(mstr_NovoTexto, VB6Methods.Len6(mstr_NovoTexto) - mint_TamanhoSelecao)
                        KeyCode = 0
                        Exit Sub
                        'Todo teste acima, trata deixar o texto mesmo apos apadar um cct
                    End If
                Else
                    ' The cursor at 0 with no selection has nothing before it, so the key is
                    ' consumed.
                    KeyAscii = 0
                End If
                Exit Sub
            ElseIf (Sign) AndAlso
                KeyAscii = 43 Then
                ' '+' drops a leading '-' and moves the cursor back one so it stays on the same
                ' digit.
                If Strings.Left(txtNormal.Text, 1) = "-" Then
                    txtNormal.Text = Strings.Right(txtNormal.Text, VB6Methods.Len6(txtNormal.Text) - 1)
                    txtNormal.SelStart = (If(mint_PosicaoCursor = 0, 0, mint_PosicaoCursor - 1))
                End If
                KeyAscii = 0
                Exit Sub
            ElseIf (Sign) AndAlso
                KeyAscii = 45 Then
                ' '-' is prefixed only to non-blank, non-negative text, and the cursor moves one
                ' right to follow its digit.
                If Not String.IsNullOrWhiteSpace(txtNormal.Text) AndAlso Not (Strings.Left(txtNormal.Text, 1) = "-") Then
                    txtNormal.Text = "-" & txtNormal.Text
                    txtNormal.SelStart = mint_PosicaoCursor + 1
                End If
                KeyAscii = 0
                Exit Sub
            ElseIf KeyAscii = 0 OrElse Not (InStr("1234567890,.", VB6VariantMethods.Chr6(KeyAscii)) = 0) Then
                If (txtNormal.SelLength <= 0) Then
                    Exit Do
                Else
                    ' The selected text is removed before a digit or comma is typed. The loop then
                    ' runs again so the widths are recomputed on the new text, because a removed
                    ' sign changes them.
                    txtNormal.Text = Strings.Left(txtNormal.Text, txtNormal.SelStart) & Mid(txtNormal.Text, txtNormal.SelStart +
                            txtNormal.SelLength + 1)
                    txtNormal.SelStart = mint_PosicaoCursor
                End If
            Else
                'Codigo invalido
                KeyAscii = 0
                Return
            End If
        Loop

        ' After the loop the selection is empty, so this matches only when the text is empty.
        If (txtNormal.SelLength = VB6Methods.Len6(txtNormal.Text)) Then 'Todo o texto selecionado, zera o mask
            txtNormal.Text = String.Empty
            mstr_NovoTexto = String.Empty
            mint_PosicaoCursor = 0
        End If

        'Faz com que o cursor não passe o sinal "-" dentro do texto.
        If Mid(txtNormal.Text, mint_PosicaoCursor + 1, 1) = "-" Then
            KeyAscii = 0
            Exit Sub
        End If

        ' Impede input alem do tamanho da mascara.
        If mint_PosicaoCursor = VB6Methods.Len6(mstr_MascaraNumerica) + If(Strings.Left(txtNormal.Text, 1) = "-", 1, 0) _
            AndAlso KeyAscii <> 0 Then
            KeyAscii = 0
            Exit Sub
        End If

        ' Both '.' and ',' act as the decimal key; the checks below work only with ','.
        If KeyAscii = 46 Then KeyAscii = 44 '126888
        If KeyAscii = 44 Then
            ' A comma is refused when the mask has no decimals or the text already has one.
            If (InStr(mstr_MascaraNumerica, ",") = 0 OrElse (InStr(mstr_NovoTexto, ",")) <> 0) Then
                KeyAscii = 0
                Exit Sub
            End If

            If InStr(txtNormal.Text, ",") > 0 Then
                KeyAscii = 0
                Exit Sub
            End If
        End If

        ' Without a comma, only a comma may follow once the trimmed text fills the integer width
        ' ("###,##" with "123"). With a comma at that width, typing before it is refused.
        If InStr(mstr_NovoTexto, ",") = 0 Then
            If KeyAscii <> 44 AndAlso VB6Methods.Len6(Trim(mstr_NovoTexto)) = mint_TamanhoInteiros Then
                KeyAscii = 0
                Exit Sub
            End If
        ElseIf (InStr(Trim(mstr_NovoTexto), ",") > mint_PosicaoCursor AndAlso
            InStr(Trim(mstr_NovoTexto), ",") = mint_TamanhoInteiros + 1) Then
            KeyAscii = 0
            Exit Sub
        End If

        'Faz cursor ficar exatamente antes do '-'.
        '45 é o cod da tecla '-' do teclado alfanumerico (não numerico)
        If mint_PosicaoPonto = mint_PosicaoCursor AndAlso KeyAscii = 45 Then
            mint_PosicaoCursor = (If(mint_PosicaoCursor > 2, mint_PosicaoCursor - 2, 0))
        End If

        If mint_PosicaoPonto = mint_PosicaoCursor + 1 AndAlso KeyAscii = 42 Then ' Impede teclar '*' à direita do '-'
            txtNormal.SelStart = mint_PosicaoCursor + 2
        End If

        If KeyAscii = 44 Then
            ' A comma typed at the start turns text that fits in the decimals into a fraction:
            ' with two decimals "5" becomes "0,5" with the cursor before the "5". Elsewhere the
            ' comma is left for the text box unless the digits to its right exceed the decimals.
            If mint_PosicaoCursor = 0 Then
                If VB6Methods.Len6(txtNormal.Text) <= mint_TamanhoDecimais Then
                    txtNormal.Text = "0," & txtNormal.Text
                    txtNormal.SelStart += 2
                End If
                KeyAscii = 0
                Exit Sub
            Else
                'Para não permitir que a digitação supere o tamanho máximo da mascara decimal
                If VB6Methods.Len6(Mid(txtNormal.Text, mint_PosicaoCursor + 1)) > mint_TamanhoDecimais Then

                    KeyAscii = 0
                End If
            End If
            Exit Sub
        Else
            'Pesquisa a posição da "," atual
            mint_PosicaoPonto = InStr(mstr_NovoTexto, ",")
            ' Certifica-se de que ha numeros decimais validos antes e depois do ponto. 
            If mint_PosicaoPonto > 0 AndAlso mint_PosicaoPonto <= mint_PosicaoCursor _
                    AndAlso VB6Methods.Len6(mstr_NovoTexto) - mint_PosicaoPonto = mint_TamanhoDecimais Then
                '  Nao permite inserir numero alem do permitido.
                KeyAscii = 0
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' BeginInvoke queues the lambda to run after the current message is handled. The focus test
    ''' runs at that later point, so ButtonClick is raised only if txtNormal still has focus then.
    ''' </summary>
    Private Sub zzzQueueClickButton()
        BeginInvoke(CType(Sub()
                              If NativeMethods.GetFocus = txtNormal.Handle Then
                                  VB6EventDispatcher.Raise(Me, "ButtonClick")
                              End If

                          End Sub, MethodInvoker))

    End Sub

    ''' <summary>
    ''' Inner controls report positions relative to themselves. Adding the child's L and T plus
    ''' m_deslocamentoBorda moves them onto this control: X 5 in a child at L 30 with an offset of 2
    ''' becomes 37.
    ''' </summary>
    Private Sub zzzRaiseMouseDown(L As Single, T As Single, Button As Short, Shift As Short, X As Single, Y As Single)
        VB6MouseEventDispatcher.Raise(Me, "MouseDown", Button, Shift, X + L + m_deslocamentoBorda, Y + T + m_deslocamentoBorda)
    End Sub

    Private Sub zzzRaiseMouseMove(L As Single, T As Single, Button As Short, Shift As Short, X As Single, Y As Single)
        VB6MouseEventDispatcher.Raise(Me, "MouseMove", Button, Shift, X + L + m_deslocamentoBorda, Y + T + m_deslocamentoBorda)
    End Sub

    Private Sub zzzRaiseMouseUp(L As Single, T As Single, Button As Short, Shift As Short, X As Single, Y As Single)
        VB6MouseEventDispatcher.Raise(Me, "MouseUp", Button, Shift, X + L + m_deslocamentoBorda, Y + T + m_deslocamentoBorda)
    End Sub

    ''' <summary>
    ''' With a numeric DataType, all-digit text is returned unchanged; otherwise the text is padded
    ''' to Mask length with '@' formatting. Characters at mask '0' or '#' positions are kept for
    ''' numeric types, and numeric characters for others. Spaces are dropped, so a non-numeric
    ''' "12:34" gives "1234".
    ''' </summary>
    Private Function zzzRemoveNumberFormat(parText As String) As String
        Dim mbln_PropriedadeNumerica As Boolean = DataType = BravoVexDataType.Numeric
        Dim mstr_ResultadoNumerico As String = ""

        If (mbln_PropriedadeNumerica) Then
            'Testo se tem caracter nao numerico digitado
            Dim mbln_NaoNumerica As Boolean
            For mintCont As Integer = 1 To VB6Methods.Len6(parText)
                If Not (VB6Methods.IsNumeric6(Mid(parText, mintCont, 1))) Then
                    mbln_NaoNumerica = True
                    Exit For
                End If
            Next mintCont

            If Not (mbln_NaoNumerica) Then Return parText
        End If

        parText = VB6Methods.Format6(parText, VB6Methods.String6(VB6Methods.Len6(Mask), "@"))
        For mint_Contador As Integer = 1 To VB6Methods.Len6(parText)
            Dim mstrCaracter As String = Mid(parText, mint_Contador, 1)
            Dim mstr_CaracterMask As String = Mid(Mask, mint_Contador, 1)
            If ((mstr_CaracterMask = "0" OrElse mstr_CaracterMask = "#") AndAlso (mbln_PropriedadeNumerica)) OrElse ((VB6Methods.IsNumeric6(
                    mstrCaracter)) AndAlso Not _
                    (mbln_PropriedadeNumerica)) Then
                mstr_ResultadoNumerico = mstr_ResultadoNumerico & mstrCaracter
            End If
        Next mint_Contador
        Return Replace(mstr_ResultadoNumerico, " ", String.Empty)

    End Function

    ''' <summary>
    ''' Keeps the characters whose position in parMask holds '&amp;': "12:34" with
    ''' "&amp;&amp;:&amp;&amp;" gives "1234". An empty Mask returns the text unchanged.
    ''' </summary>
    Private Function zzzRemoveTextFormat(parText As String, parMask As String) As String
        If String.IsNullOrEmpty(Mask) Then Return parText

        Dim mstr_ResultadoTexto As String = String.Empty
        For mint_Contador As Integer = 1 To VB6Methods.Len6(parText)
            If (Mid(parMask, mint_Contador, 1) = "&") Then _
                    mstr_ResultadoTexto = mstr_ResultadoTexto & Mid(parText, mint_Contador, 1)
        Next mint_Contador

        Return mstr_ResultadoTexto

    End Function

    ''' <summary>
    ''' Removes every '.' only for numeric data with ThousandDelimiter set: "1.234.567" becomes
    ''' "1234567". Each pass removes one dot, so the loop ends.
    ''' </summary>
    Private Function zzzRemoveThousandDelimiter(parText As String) As String
        If DataType = BravoVexDataType.Numeric AndAlso ThousandDelimiter Then
            While InStr(parText, ".") > 0
                Dim pos As Integer = InStr(parText, ".")
                parText = Strings.Left(parText, pos - 1) & Mid(parText, pos + 1)
            End While
        End If
        Return (parText)
    End Function

    ''' <summary>
    ''' Only numeric data with a numeric mask is reformatted. The sign is taken off before
    ''' formatting with the mask (comma swapped for a dot) and put back afterwards.
    ''' </summary>
    Private Function zzzRemoveLeadingZeros(parText As String) As String
        If Not DataType = BravoVexDataType.Numeric OrElse String.IsNullOrEmpty(parText) OrElse Not m_maskNumerica Then
            Return (parText)
        End If

        Dim isNegative As Boolean = Sign AndAlso Strings.Left(parText, 1) = "-"
        If isNegative Then
            parText = Mid(parText, 2)
        End If

        parText = VB6Methods.Format6(parText, zzzReplaceCommaByDot(Mask))

        If isNegative Then
            parText = "-" & parText
        End If

        Return parText
    End Function

    ''' <summary>
    ''' Only the first comma changes; parMask is passed ByVal, so the caller's string is untouched.
    ''' </summary>
    Private Function zzzReplaceCommaByDot(parMask As String) As String
        If InStr(parMask, ",") > 0 Then ' Transforma a "," em ".", pois quando um 
            ' tem decimais numa mascara , no acccess é com 
            ' ponto que se faz 126888

            Mid(parMask, InStr(parMask, ","), 1) = "."
        End If
        Return parMask
    End Function

    ''' <summary>
    ''' Inverse of zzzTwipsToScale: multiplies by 15 only in design mode and returns the value
    ''' unchanged at run time.
    ''' </summary>
    Private Function zzzScaleToTwips(parValue As Single) As Single

        If Me.DesignMode Then
            Return parValue * 15
        Else
            Return parValue
        End If

    End Function

    Private Function zzzTextHeight() As Single
        ' The Static local keeps its value between calls on this instance. It is computed once
        ' from the height of "Gg" plus 120 twips and recomputed only while it is 0, so later font
        ' changes are not picked up.
        Static m_textHeight As Single
        If m_textHeight = 0 Then
            m_textHeight = Me.TextHeight("Gg") + ControlsUtil.InTwips(120)
        End If
        Return m_textHeight
    End Function

    Private Function zzzTextHeightScaled() As Single
        Return zzzTwipsToScale(zzzTextHeight)
    End Function

    ''' <summary>
    ''' Sums per-character widths from s_CharWidths indexed by character code, so the result depends
    ''' only on that table and not on the current font.
    ''' </summary>
    Private Function zzzTextWidth(parText As String) As Single
        Dim i As Integer
        Dim ls_TextWidth As Integer

        For i = 0 To VB6Methods.Len6(parText) - 1
            ls_TextWidth += s_CharWidths(Asc(parText(i)))
        Next i

        Return ls_TextWidth
    End Function

    Private Function zzzTextWidthScaled(parText As String) As Single
        Return zzzTwipsToScale(zzzTextWidth(parText))
    End Function

    Private Function zzzToday() As DateTime
        ' Uses this instance's settings when they are set, otherwise the shared s_settings.
        Return If(m_settings, s_settings).AutoCompleteDate()
    End Function

    Private Function zzzTwipsToScale(parValue As Single) As Single

        If Me.DesignMode Then
            Return parValue / 15
        Else
            Return parValue
        End If

    End Function

    Private Sub zzzUpdatePicture()

        ' Any Version outside these six cases leaves the current picture in place.
        Select Case Me.Version
            Case BravoVexButton.Calendar
                cmdHelpButton.Picture = My.Resources.CalendarInsert

            Case BravoVexButton.Font
                cmdHelpButton.Picture = My.Resources.FontDialog

            Case BravoVexButton.Library
                cmdHelpButton.Picture = My.Resources.SearchLibraries

            Case BravoVexButton.Folder
                cmdHelpButton.Picture = My.Resources.OpenFolder

            Case BravoVexButton.Search
                cmdHelpButton.Picture = My.Resources.FindDialog

            Case BravoVexButton.LookUp
                cmdHelpButton.Picture = My.Resources.ZoomClassic
        End Select
    End Sub

    ''' <summary>
    ''' Returns False as soon as a clipboard character appears in RejectedCharacters. With no
    ''' rejected characters the clipboard is not read and the result is True.
    ''' </summary>
    Private Function zzzValidateClipboardText() As Boolean

        Dim mstr_RejectedCharacters As String = (RejectedCharacters)

        If VB6Methods.Len6(mstr_RejectedCharacters) > 0 Then

            ' Tratament utilizado pois caso seja colado uma quebra de linha
            ' no txt o funcionamento do control sera distorcido

            Dim mstr As String = VB6Methods.Clipboard6.GetText(1)
            For mi As Integer = 1 To VB6Methods.Len6(mstr)
                If Not InStr(mstr_RejectedCharacters, Mid(mstr, mi, 1)) = 0 Then
                    zzzValidateClipboardText = False
                    Exit Function
                End If
            Next mi
        End If

        zzzValidateClipboardText = True

    End Function

End Class
