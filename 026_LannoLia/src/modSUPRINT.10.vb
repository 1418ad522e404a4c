' Turns an even-length string of digits into the text that prints it as a barcode, in one of two
' forms chosen by the global flag glbImprimeRelatorioPCL. The input is checked first: a bad length
' or any non-digit shows a message box, and no code string is built. In one form, each pair of
' digits is swapped for a fixed two-character code, and the result is wrapped in parentheses. In
' the other, the bits of both digits in a pair are interleaved into five pattern letters, and the
' result gets a prefix of printer escape sequences and is wrapped in angle brackets.
Imports VBLibrary.VB6Methods

Partial Public Module modSUPRINT

    ''' <summary>
    ''' Returns the barcode text for parnrCodigoBarras. The digits are always consumed two at a
    ''' time, so the caller must pass an even count, padding with a leading zero if needed.
    ''' </summary>
    Function supRetornaStringCodigoBarras(ByVal parnrCodigoBarras As String) As String
        ' Left unassigned when validation fails, so in that case the function returns Nothing
        ' rather than an empty string.
        Dim nrRetorno As String
        Dim nrBinario As String = ""
        Dim I, w As Short
        Dim nrPosicaoOrigem1 As Short
        Dim nrPosicaoOrigem2 As Short
        Dim nrPosicaoDestino As Short
        Dim nrStringPCL As String = ""
        Dim J As Short
        ' Indexed as nrBinarios(row, bit), with rows 1 to 10 and bits 1 to 5; row 0 and column 0
        ' are never filled or read.
        Dim nrBinarios(10, 5) As String
        Dim nrParImpar1 As Short
        Dim nrParImpar2 As Short
        ' Pairs are read with Mid$(…, I, 2), so an odd length would leave a final single digit
        ' with no pair; it is rejected here before any work is done.
        If Len6(parnrCodigoBarras) Mod 2 <> 0 Then
            supSMsgBox("O valor para o Código de Barras é inválido. Somente um número par de caracteres é aceito.", vbOKOnly + vbExclamation)
        ElseIf Not IsNumeric6(parnrCodigoBarras) OrElse parnrCodigoBarras Like "*[!0-9]*" Then
            supSMsgBox("O conteúdo do Código de Barras deve ser um valor numérico.", vbOKOnly + vbExclamation)
        Else
            ' The flag is read once per call, and only one of the two output forms is produced.
            If Not glbImprimeRelatorioPCL Then
                For I = 1 To Len6(parnrCodigoBarras) Step 2
                    ' Because validation allows only digits and an even length, every pair falls
                    ' on one of the 100 cases, and each step appends exactly two characters.
                    Select Case Mid$(parnrCodigoBarras, I, 2)
                        Case "00"
                            nrStringPCL = nrStringPCL & "B{"
                        Case "01"
                            nrStringPCL = nrStringPCL & "Jj"
                        Case "02"
                            nrStringPCL = nrStringPCL & "Dj"
                        Case "03"
                            nrStringPCL = nrStringPCL & "Li"
                        Case "04"
                            nrStringPCL = nrStringPCL & "Bx"
                        Case "05"
                            nrStringPCL = nrStringPCL & "Jw"
                        Case "06"
                            nrStringPCL = nrStringPCL & "Dw"
                        Case "07"
                            nrStringPCL = nrStringPCL & "Bn"
                        Case "08"
                            nrStringPCL = nrStringPCL & "Jm"
                        Case "09"
                            nrStringPCL = nrStringPCL & "Dm"
                        Case "10"
                            nrStringPCL = nrStringPCL & "Qv"
                        Case "11"
                            nrStringPCL = nrStringPCL & "Wd"
                        Case "12"
                            nrStringPCL = nrStringPCL & "Sd"
                        Case "13"
                            nrStringPCL = nrStringPCL & "Yc"
                        Case "14"
                            nrStringPCL = nrStringPCL & "Qt"
                        Case "15"
                            nrStringPCL = nrStringPCL & "Ws"
                        Case "16"
                            nrStringPCL = nrStringPCL & "Ss"
                        Case "17"
                            nrStringPCL = nrStringPCL & "Qh"
                        Case "18"
                            nrStringPCL = nrStringPCL & "Wg"
                        Case "19"
                            nrStringPCL = nrStringPCL & "Sg"
                        Case "20"
                            nrStringPCL = nrStringPCL & "Ev"
                        Case "21"
                            nrStringPCL = nrStringPCL & "Md"
                        Case "22"
                            nrStringPCL = nrStringPCL & "Gd"
                        Case "23"
                            nrStringPCL = nrStringPCL & "Oc"
                        Case "24"
                            nrStringPCL = nrStringPCL & "Et"
                        Case "25"
                            nrStringPCL = nrStringPCL & "Ms"
                        Case "26"
                            nrStringPCL = nrStringPCL & "Gs"
                        Case "27"
                            nrStringPCL = nrStringPCL & "Eh"
                        Case "28"
                            nrStringPCL = nrStringPCL & "Mg"
                        Case "29"
                            nrStringPCL = nrStringPCL & "Gg"
                        Case "30"
                            nrStringPCL = nrStringPCL & "Uu"
                        Case "31"
                            nrStringPCL = nrStringPCL & "[b"
                        Case "32"
                            nrStringPCL = nrStringPCL & "Vb"
                        Case "33"
                            nrStringPCL = nrStringPCL & "\a"
                        Case "34"
                            nrStringPCL = nrStringPCL & "Ur"
                        Case "35"
                            nrStringPCL = nrStringPCL & "[q"
                        Case "36"
                            nrStringPCL = nrStringPCL & "Vq"
                        Case "37"
                            nrStringPCL = nrStringPCL & "Uf"
                        Case "38"
                            nrStringPCL = nrStringPCL & "[e"
                        Case "39"
                            nrStringPCL = nrStringPCL & "Ve"
                        Case "40"
                            nrStringPCL = nrStringPCL & "Bv"
                        Case "41"
                            nrStringPCL = nrStringPCL & "Jd"
                        Case "42"
                            nrStringPCL = nrStringPCL & "Dd"
                        Case "43"
                            nrStringPCL = nrStringPCL & "Lc"
                        Case "44"
                            nrStringPCL = nrStringPCL & "Bt"
                        Case "45"
                            nrStringPCL = nrStringPCL & "Js"
                        Case "46"
                            nrStringPCL = nrStringPCL & "Ds"
                        Case "47"
                            nrStringPCL = nrStringPCL & "Bh"
                        Case "48"
                            nrStringPCL = nrStringPCL & "Jg"
                        Case "49"
                            nrStringPCL = nrStringPCL & "Dg"
                        Case "50"
                            nrStringPCL = nrStringPCL & "Ru"
                        Case "51"
                            nrStringPCL = nrStringPCL & "Xb"
                        Case "52"
                            nrStringPCL = nrStringPCL & "Tb"
                        Case "53"
                            nrStringPCL = nrStringPCL & "Za"
                        Case "54"
                            nrStringPCL = nrStringPCL & "Rr"
                        Case "55"
                            nrStringPCL = nrStringPCL & "Xq"
                        Case "56"
                            nrStringPCL = nrStringPCL & "Tq"
                        Case "57"
                            nrStringPCL = nrStringPCL & "Rf"
                        Case "58"
                            nrStringPCL = nrStringPCL & "Xe"
                        Case "59"
                            nrStringPCL = nrStringPCL & "Te"
                        Case "60"
                            nrStringPCL = nrStringPCL & "Fu"
                        Case "61"
                            nrStringPCL = nrStringPCL & "Nb"
                        Case "62"
                            nrStringPCL = nrStringPCL & "Hb"
                        Case "63"
                            nrStringPCL = nrStringPCL & "Pa"
                        Case "64"
                            nrStringPCL = nrStringPCL & "Fr"
                        Case "65"
                            nrStringPCL = nrStringPCL & "Nq"
                        Case "66"
                            nrStringPCL = nrStringPCL & "Hq"
                        Case "67"
                            nrStringPCL = nrStringPCL & "Ff"
                        Case "68"
                            nrStringPCL = nrStringPCL & "Ne"
                        Case "69"
                            nrStringPCL = nrStringPCL & "He"
                        Case "70"
                            nrStringPCL = nrStringPCL & "A|"
                        Case "71"
                            nrStringPCL = nrStringPCL & "Il"
                        Case "72"
                            nrStringPCL = nrStringPCL & "Cl"
                        Case "73"
                            nrStringPCL = nrStringPCL & "Kk"
                        Case "74"
                            nrStringPCL = nrStringPCL & "Az"
                        Case "75"
                            nrStringPCL = nrStringPCL & "Iy"
                        Case "76"
                            nrStringPCL = nrStringPCL & "Cy"
                        Case "77"
                            nrStringPCL = nrStringPCL & "Ap"
                        Case "78"
                            nrStringPCL = nrStringPCL & "Io"
                        Case "79"
                            nrStringPCL = nrStringPCL & "Co"
                        Case "80"
                            nrStringPCL = nrStringPCL & "Q{"
                        Case "81"
                            nrStringPCL = nrStringPCL & "Wj"
                        Case "82"
                            nrStringPCL = nrStringPCL & "Sj"
                        Case "83"
                            nrStringPCL = nrStringPCL & "Yi"
                        Case "84"
                            nrStringPCL = nrStringPCL & "Qx"
                        Case "85"
                            nrStringPCL = nrStringPCL & "Ww"
                        Case "86"
                            nrStringPCL = nrStringPCL & "Sw"
                        Case "87"
                            nrStringPCL = nrStringPCL & "Qn"
                        Case "88"
                            nrStringPCL = nrStringPCL & "Wm"
                        Case "89"
                            nrStringPCL = nrStringPCL & "Sm"
                        Case "90"
                            nrStringPCL = nrStringPCL & "E{"
                        Case "91"
                            nrStringPCL = nrStringPCL & "Mj"
                        Case "92"
                            nrStringPCL = nrStringPCL & "Gj"
                        Case "93"
                            nrStringPCL = nrStringPCL & "Oi"
                        Case "94"
                            nrStringPCL = nrStringPCL & "Ex"
                        Case "95"
                            nrStringPCL = nrStringPCL & "Mw"
                        Case "96"
                            nrStringPCL = nrStringPCL & "Gw"
                        Case "97"
                            nrStringPCL = nrStringPCL & "En"
                        Case "98"
                            nrStringPCL = nrStringPCL & "Mm"
                        Case "99"
                            nrStringPCL = nrStringPCL & "Gm"
                    End Select
                Next

                ' The output is two characters per digit pair plus the parentheses. For example,
                ' "0142" gives "(" & "Jj" & "Dd" & ")" = "(JjDd)".
                nrRetorno = "(" & nrStringPCL & ")"
            Else
                ' Scratch buffer reused for every pair. Positions 1,3,5,7,9 take the first digit's
                ' five bits and positions 2,4,6,8,10 take the second's.
                nrBinario = Space(10)
                nrPosicaoOrigem1 = 1
                nrPosicaoOrigem2 = 2
                nrPosicaoDestino = 1
                ' Fixed-width output buffer filled with Mid$ assignments, five letters per pair.
                ' It holds at most 40 pairs (80 digits), because a Mid$ assignment never lengthens
                ' the string, so writes past position 200 are dropped. The unused trailing spaces
                ' are removed by Trim at the end.
                nrStringPCL = Space(200)
                'Monta binário de 0 a 9 baseado na string abaixo
                '10001010011100000101101000110000011100100101000110
                For J = 1 To 10 Step 1
                    ' Row J takes characters (J*5)-4 through J*5 of the pattern string. For
                    ' example, row 3 reads characters 11 to 15, and row 10 reads the last five (46
                    ' to 50).
                    For w = 1 To 5 Step 1
                        nrBinarios(J, w) =
                            Mid$("10001010011100000101101000110000011100100101000110",
                            (J * 5) - 5 + w, 1)
                    Next
                Next

                ' Each pass handles one digit pair, using nrPosicaoOrigem1/2 as the positions of
                ' its two digits. The division is exact because the length was checked to be even.
                For I = 1 To Len6(parnrCodigoBarras) / 2
                    nrParImpar1 = CShort(Mid$(parnrCodigoBarras, nrPosicaoOrigem1, 1))
                    ' The table has no row 0, so digit 0 uses row 10, the last five characters of
                    ' the pattern string. Digits 1 to 9 use the row of the same number.
                    If nrParImpar1 = 0 Then nrParImpar1 = 10
                    nrParImpar2 = CShort(Mid$(parnrCodigoBarras, nrPosicaoOrigem2, 1))
                    If nrParImpar2 = 0 Then nrParImpar2 = 10
                    ' Alternates bits from the two digits, so each adjacent pair in nrBinario
                    ' holds the first digit's bit followed by the second digit's bit at the same
                    ' column.
                    Mid$(nrBinario, 1, 1) = nrBinarios(nrParImpar1, 1)
                    Mid$(nrBinario, 2, 1) = nrBinarios(nrParImpar2, 1)
                    Mid$(nrBinario, 3, 1) = nrBinarios(nrParImpar1, 2)
                    Mid$(nrBinario, 4, 1) = nrBinarios(nrParImpar2, 2)
                    Mid$(nrBinario, 5, 1) = nrBinarios(nrParImpar1, 3)
                    Mid$(nrBinario, 6, 1) = nrBinarios(nrParImpar2, 3)
                    Mid$(nrBinario, 7, 1) = nrBinarios(nrParImpar1, 4)
                    Mid$(nrBinario, 8, 1) = nrBinarios(nrParImpar2, 4)
                    Mid$(nrBinario, 9, 1) = nrBinarios(nrParImpar1, 5)
                    Mid$(nrBinario, 10, 1) = nrBinarios(nrParImpar2, 5)

                    ' Each two-bit group becomes one letter: "01" → N, "11" → W, "00" → n, and the
                    ' remaining case "10" → w. The case of the letter comes from the second
                    ' digit's bit and N versus W from the first's. For example, bits 1 and 0 give
                    ' "10" → w.
                    If Mid$(nrBinario, 1, 2) = "01" Then
                        Mid$(nrStringPCL, nrPosicaoDestino, 1) = "N"
                    ElseIf Mid$(nrBinario, 1, 2) = "11" Then
                        Mid$(nrStringPCL, nrPosicaoDestino, 1) = "W"
                    ElseIf Mid$(nrBinario, 1, 2) = "00" Then
                        Mid$(nrStringPCL, nrPosicaoDestino, 1) = "n"
                    Else
                        Mid$(nrStringPCL, nrPosicaoDestino, 1) = "w"
                    End If
                    ' Moves to the next output slot. Five slots are written per pair: four of
                    ' these steps sit inside the pair and the fifth is at the loop's end.
                    nrPosicaoDestino = nrPosicaoDestino + 1
                    If Mid$(nrBinario, 3, 2) = "01" Then
                        Mid$(nrStringPCL, nrPosicaoDestino, 1) = "N"
                    ElseIf Mid$(nrBinario, 3, 2) = "11" Then
                        Mid$(nrStringPCL, nrPosicaoDestino, 1) = "W"
                    ElseIf Mid$(nrBinario, 3, 2) = "00" Then
                        Mid$(nrStringPCL, nrPosicaoDestino, 1) = "n"
                    Else
                        Mid$(nrStringPCL, nrPosicaoDestino, 1) = "w"
                    End If
                    nrPosicaoDestino = nrPosicaoDestino + 1
                    If Mid$(nrBinario, 5, 2) = "01" Then
                        Mid$(nrStringPCL, nrPosicaoDestino, 1) = "N"
                    ElseIf Mid$(nrBinario, 5, 2) = "11" Then
                        Mid$(nrStringPCL, nrPosicaoDestino, 1) = "W"
                    ElseIf Mid$(nrBinario, 5, 2) = "00" Then
                        Mid$(nrStringPCL, nrPosicaoDestino, 1) = "n"
                    Else
                        Mid$(nrStringPCL, nrPosicaoDestino, 1) = "w"
                    End If
                    nrPosicaoDestino = nrPosicaoDestino + 1
                    If Mid$(nrBinario, 7, 2) = "01" Then
                        Mid$(nrStringPCL, nrPosicaoDestino, 1) = "N"
                    ElseIf Mid$(nrBinario, 7, 2) = "11" Then
                        Mid$(nrStringPCL, nrPosicaoDestino, 1) = "W"
                    ElseIf Mid$(nrBinario, 7, 2) = "00" Then
                        Mid$(nrStringPCL, nrPosicaoDestino, 1) = "n"
                    Else
                        Mid$(nrStringPCL, nrPosicaoDestino, 1) = "w"
                    End If
                    nrPosicaoDestino = nrPosicaoDestino + 1
                    If Mid$(nrBinario, 9, 2) = "01" Then
                        Mid$(nrStringPCL, nrPosicaoDestino, 1) = "N"
                    ElseIf Mid$(nrBinario, 9, 2) = "11" Then
                        Mid$(nrStringPCL, nrPosicaoDestino, 1) = "W"
                    ElseIf Mid$(nrBinario, 9, 2) = "00" Then
                        Mid$(nrStringPCL, nrPosicaoDestino, 1) = "n"
                    Else
                        Mid$(nrStringPCL, nrPosicaoDestino, 1) = "w"
                    End If
                    ' Advance both source positions past the pair just used, so the next pass
                    ' reads digits 3 and 4, then 5 and 6, and so on.
                    nrPosicaoOrigem1 = nrPosicaoOrigem1 + 2
                    nrPosicaoOrigem2 = nrPosicaoOrigem2 + 2
                    ' The fifth destination step, leaving nrPosicaoDestino at 1 + 5 × (pairs
                    ' done), where the next pair's first letter goes.
                    nrPosicaoDestino = nrPosicaoDestino + 1
                Next
                ' Trim removes the spaces left in the 200-character buffer, so the text inside the
                ' brackets is exactly five letters per digit pair. The escape-sequence prefix is
                ' sent in front of it unchanged.
                nrRetorno = Chr(27) & "(" & "100X" & Chr(27) & "(s1p36.0v0s0b3T" & "<" &
                    Trim(nrStringPCL) & ">"
            End If
        End If
        ' Assigning to the function name sets the return value. On either validation failure this
        ' is the unassigned nrRetorno.
        supRetornaStringCodigoBarras = nrRetorno

    End Function
End Module
