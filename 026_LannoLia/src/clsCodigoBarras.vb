' Converts a text value into a string of characters meant to be printed as a barcode, using one of
' two encoders chosen by the CodigoBarras setting. RetornaCodigo is the only public entry point.
' It reads the field set through the property and calls either the Code 128 routine or the
' digit-pair routine, and it returns an empty string for any other setting. The Code 128 routine
' walks the input, switching between a two-digit mode and a one-character mode as it goes, then
' appends a weighted checksum modulo 103 and a trailing "#". The digit-pair routine first checks
' that the input is an even number of digits, then maps each pair to two fixed characters and
' wraps the result in parentheses.
Imports System.Runtime.InteropServices
Imports VBLibrary


''' <summary>
''' ProgId registers the class for COM under this name, so late-bound callers can create it by that
''' string.
''' </summary>
<ProgId("dorsaBex.clsCodigoBarras")> _
<VB6Object("dorsaBex.clsCodigoBarras")> _
Public Class clsCodigoBarras
    ''' <summary>
    ''' Holds the selected encoding. It starts at Code 128, so callers that never set CodigoBarras
    ''' get that encoder.
    ''' </summary>
    Private glfCodigoBarras As enuCodigoBarras = enuCodigoBarras.enuCode128

    Public Property CodigoBarras() As enuCodigoBarras
        Get
            CodigoBarras = glfCodigoBarras
        End Get

        Set(ByVal Value As enuCodigoBarras)
            glfCodigoBarras = Value
        End Set
    End Property


    ''' <summary>
    ''' Dispatches on the current setting. The input is passed ByVal, so the routines consuming
    ''' their own parameter never changes the caller's string. Any enum value other than the two
    ''' handled here yields an empty string rather than an error.
    ''' </summary>
    Public Function RetornaCodigo(ByVal parCadeia As String) As String
        Select Case glfCodigoBarras
            Case enuCodigoBarras.enuCode128
                RetornaCodigo = zzzRetornaCode128(parCadeia)
            Case enuCodigoBarras.enuIntercalado2de5
                RetornaCodigo = zzzRetornaStringCodigoBarras(parCadeia)
            Case Else
                RetornaCodigo = ""
        End Select
    End Function

    ''' <summary>
    ''' Consumes the input from the left, one or two characters per pass, appending symbol pairs to
    ''' Code and a weighted sum to Soma. Example "12A": a start pair plus Soma=105, then 12*1 gives
    ''' 117, then a switch pair adds 100*2 to reach 317, then "A" (value 33) adds 33*3 to reach 416.
    ''' 416 Mod 103 = 4, so the check pair is taken at position 9, followed by "#".
    ''' </summary>
    Private Function zzzRetornaCode128(ByVal parString As String) As String
        Dim cont As Short
        Dim Peso As Short
        Dim Num As String
        Dim Soma As Integer
        Dim Code As String
        ' Starts at 0, matching neither mode (2 is two-digit, 1 is one-character), so the first
        ' pass always emits a start symbol.
        Dim tipo_atual As Short

        Try
            Num = ""
            Code = ""
            ' The upper bound is evaluated once, from the original length. cont therefore counts
            ' characters consumed, and the extra increment in the two-digit branch keeps it
            ' aligned with that count.
            For cont = 1 To VB6Methods.Len6(parString)
                ' Takes up to two leading characters. When only one remains, Num is one character
                ' long, which is why the remaining-length test comes first.
                Num = Left(parString, 2)
                ' Len6 here measures the remaining text, so a lone final digit goes through the
                ' single-character branch. Dots, commas, spaces, plus and minus signs are rejected
                ' so that Val always reads exactly two digits.
                If Not VB6Methods.Len6(parString) = 1 And VB6Methods.IsNumeric6(Num) And InStr(Num, ".") = 0 And InStr(Num, ",") = 0 And InStr(Num, "-") = 0 And InStr(Num, " ") = 0 And InStr(Num, "+") = 0 Then
                    If tipo_atual <> 2 Then
                        tipo_atual = 2
                        ' cont is 1 only on the very first pass. That pass emits a start symbol
                        ' and seeds Soma without a weight. Later mode changes emit a switch symbol
                        ' instead, weighted like any data symbol.
                        If cont = 1 Then
                            ' The table holds two characters per symbol value v, starting at
                            ' position 2v+1. Position 211 is 105*2+1, the same value that seeds
                            ' Soma.
                            Code = Code & Mid("?hCZCg4i4s8h5e5p9dBeBpEd1l5^5k2h6Z6gDcB^Bk@dDVI]HhLZLgIdMVMc?[?rFY0t8[8r1q9W9o>qEWEo1_1u9]2[2r:YJY>uE]@W@o@]H[HrNYIWIoOUKUBwTU0j0z4\4y<Z<g1f1x5X5w=V=cGcBXRUGV;U0n4a4m3d7V7cPdSVSc?`AYQY0b0v8`3W3oPWPo2`3]H`P]>x>f>l", 211, 2)
                            Soma = 105
                            Peso = 1
                        Else
                            ' Position 199 is 99*2+1, which matches the 99 added to the sum with
                            ' the current weight.
                            Code = Code & Mid("?hCZCg4i4s8h5e5p9dBeBpEd1l5^5k2h6Z6gDcB^Bk@dDVI]HhLZLgIdMVMc?[?rFY0t8[8r1q9W9o>qEWEo1_1u9]2[2r:YJY>uE]@W@o@]H[HrNYIWIoOUKUBwTU0j0z4\4y<Z<g1f1x5X5w=V=cGcBXRUGV;U0n4a4m3d7V7cPdSVSc?`AYQY0b0v8`3W3oPWPo2`3]H`P]>x>f>l", 199, 2)
                            Soma = Soma + (99 * Peso)
                            Peso = Peso + 1
                        End If
                    End If
                    ' The pair value itself selects the symbol. For example, "07" gives Val 7 and
                    ' position 15.
                    Code = Code & Mid("?hCZCg4i4s8h5e5p9dBeBpEd1l5^5k2h6Z6gDcB^Bk@dDVI]HhLZLgIdMVMc?[?rFY0t8[8r1q9W9o>qEWEo1_1u9]2[2r:YJY>uE]@W@o@]H[HrNYIWIoOUKUBwTU0j0z4\4y<Z<g1f1x5X5w=V=cGcBXRUGV;U0n4a4m3d7V7cPdSVSc?`AYQY0b0v8`3W3oPWPo2`3]H`P]>x>f>l", CInt(Val(Num) * 2 + 1), 2)
                    ' Each data or switch symbol is multiplied by its 1-based position after the
                    ' start symbol.
                    Soma = CInt(Soma + (Val(Num) * Peso))
                    Peso = Peso + 1
                    ' Drops the two digits just encoded.
                    parString = Mid(parString, 3)
                    ' Accounts for the second consumed character, together with the loop's own
                    ' increment.
                    cont = cont + 1
                Else
                    If tipo_atual <> 1 Then
                        tipo_atual = 1
                        If cont = 1 Then
                            ' Position 209 is 104*2+1, the same value that seeds Soma in this
                            ' mode.
                            Code = Code & Mid("?hCZCg4i4s8h5e5p9dBeBpEd1l5^5k2h6Z6gDcB^Bk@dDVI]HhLZLgIdMVMc?[?rFY0t8[8r1q9W9o>qEWEo1_1u9]2[2r:YJY>uE]@W@o@]H[HrNYIWIoOUKUBwTU0j0z4\4y<Z<g1f1x5X5w=V=cGcBXRUGV;U0n4a4m3d7V7cPdSVSc?`AYQY0b0v8`3W3oPWPo2`3]H`P]>x>f>l", 209, 2)
                            Soma = 104
                            Peso = 1
                        Else
                            ' Position 201 is 100*2+1, matching the 100 added to the sum.
                            Code = Code & Mid("?hCZCg4i4s8h5e5p9dBeBpEd1l5^5k2h6Z6gDcB^Bk@dDVI]HhLZLgIdMVMc?[?rFY0t8[8r1q9W9o>qEWEo1_1u9]2[2r:YJY>uE]@W@o@]H[HrNYIWIoOUKUBwTU0j0z4\4y<Z<g1f1x5X5w=V=cGcBXRUGV;U0n4a4m3d7V7cPdSVSc?`AYQY0b0v8`3W3oPWPo2`3]H`P]>x>f>l", 201, 2)
                            Soma = Soma + (100 * Peso)
                            Peso = Peso + 1
                        End If
                    End If
                    ' The symbol value is the character's place in the printable set from space to
                    ' "~", minus one. Space is 0 and "A" is 33, giving position 67.
                    Code = Code & Mid("?hCZCg4i4s8h5e5p9dBeBpEd1l5^5k2h6Z6gDcB^Bk@dDVI]HhLZLgIdMVMc?[?rFY0t8[8r1q9W9o>qEWEo1_1u9]2[2r:YJY>uE]@W@o@]H[HrNYIWIoOUKUBwTU0j0z4\4y<Z<g1f1x5X5w=V=cGcBXRUGV;U0n4a4m3d7V7cPdSVSc?`AYQY0b0v8`3W3oPWPo2`3]H`P]>x>f>l", (InStr(" !""#$%&'()*+,-./0123456789:;<=>?@ABCDEFGHIJKLMNOPQRSTUVWXYZ[\]^_`abcdefghijklmnopqrstuvwxyz{|}~", Left(parString, 1)) - 1) * 2 + 1, 2)
                    Soma = Soma + ((InStr(" !""#$%&'()*+,-./0123456789:;<=>?@ABCDEFGHIJKLMNOPQRSTUVWXYZ[\]^_`abcdefghijklmnopqrstuvwxyz{|}~", Left(parString, 1)) - 1) * Peso)
                    Peso = Peso + 1
                    ' Drops the single character just encoded.
                    parString = Mid(parString, 2)
                End If
            Next cont

            ' Reduces the weighted sum to 0..102, so the check pair below always falls within the
            ' table's first 103 entries.
            Soma = Soma Mod 103
            ' The check symbol uses the same 2v+1 addressing as every other symbol. The result is
            ' built in parString because the input has been fully consumed by this point.
            parString = Code & Mid("?hCZCg4i4s8h5e5p9dBeBpEd1l5^5k2h6Z6gDcB^Bk@dDVI]HhLZLgIdMVMc?[?rFY0t8[8r1q9W9o>qEWEo1_1u9]2[2r:YJY>uE]@W@o@]H[HrNYIWIoOUKUBwTU0j0z4\4y<Z<g1f1x5X5w=V=cGcBXRUGV;U0n4a4m3d7V7cPdSVSc?`AYQY0b0v8`3W3oPWPo2`3]H`P]>x>f>l", (2 * Soma + 1), 2)
            ' The closing "#" is a literal and takes no part in the checksum.
            parString = parString & "#"

            zzzRetornaCode128 = parString

        Catch ex As Exception
            ' When the handler returns True, Stop breaks into the debugger. The function's return
            ' value was never assigned on this path, so it yields Nothing.
            If modTALMERIA.supTrataErro(Err, "") Then Stop
        End Try
    End Function

    ''' <summary>
    ''' Requires an even count of digits and emits exactly two characters per digit pair, enclosed
    ''' in parentheses. For example, "1234" becomes "(SdEt)". On invalid input it shows a message
    ''' and returns Nothing, because the return value is only assigned on success.
    ''' </summary>
    Private Function zzzRetornaStringCodigoBarras(ByVal parString As String) As String
        Dim i As Short
        Dim Digito As String
        Dim Retorno As String

        Retorno = ""
        Try
            ' Checked first, so an odd-length input reports the length error even if it also
            ' contains non-digits.
            If VB6Methods.Len6(parString) Mod 2 <> 0 Then
                Call modTALMERIA.supMsgBox("O código é inválido. Somente um número par de caracteres é aceito.", MsgBoxStyle.Exclamation, "")
            ElseIf Not VB6Methods.IsNumeric6(parString) OrElse parString Like "*[!0-9]*" Then
                Call modTALMERIA.supMsgBox("O valor não é numérico.", MsgBoxStyle.Exclamation, "")
            Else
                ' Steps through the string at positions 1, 3, 5 and so on, reading each pair in
                ' turn.
                For i = 1 To VB6Methods.Len6(parString) Step 2
                    Digito = Mid(parString, i, 2)
                    ' Every string from "00" to "99" has a case. After validation, each pair
                    ' therefore adds exactly two characters, and the result is always the input
                    ' length plus two.
                    Select Case Digito
                        Case "00"
                            Retorno = Retorno + "B" + "{"
                        Case "01"
                            Retorno = Retorno + "J" + "j"
                        Case "02"
                            Retorno = Retorno + "D" + "j"
                        Case "03"
                            Retorno = Retorno + "L" + "i"
                        Case "04"
                            Retorno = Retorno + "B" + "x"
                        Case "05"
                            Retorno = Retorno + "J" + "w"
                        Case "06"
                            Retorno = Retorno + "D" + "w"
                        Case "07"
                            Retorno = Retorno + "B" + "n"
                        Case "08"
                            Retorno = Retorno + "J" + "m"
                        Case "09"
                            Retorno = Retorno + "D" + "m"


                        Case "10"
                            Retorno = Retorno + "Q" + "v"
                        Case "11"
                            Retorno = Retorno + "W" + "d"
                        Case "12"
                            Retorno = Retorno + "S" + "d"
                        Case "13"
                            Retorno = Retorno + "Y" + "c"
                        Case "14"
                            Retorno = Retorno + "Q" + "t"
                        Case "15"
                            Retorno = Retorno + "W" + "s"
                        Case "16"
                            Retorno = Retorno + "S" + "s"
                        Case "17"
                            Retorno = Retorno + "Q" + "h"
                        Case "18"
                            Retorno = Retorno + "W" + "g"
                        Case "19"
                            Retorno = Retorno + "S" + "g"


                        Case "20"
                            Retorno = Retorno + "E" + "v"
                        Case "21"
                            Retorno = Retorno + "M" + "d"
                        Case "22"
                            Retorno = Retorno + "G" + "d"
                        Case "23"
                            Retorno = Retorno + "O" + "c"
                        Case "24"
                            Retorno = Retorno + "E" + "t"
                        Case "25"
                            Retorno = Retorno + "M" + "s"
                        Case "26"
                            Retorno = Retorno + "G" + "s"
                        Case "27"
                            Retorno = Retorno + "E" + "h"
                        Case "28"
                            Retorno = Retorno + "M" + "g"
                        Case "29"
                            Retorno = Retorno + "G" + "g"


                        Case "30"
                            Retorno = Retorno + "U" + "u"
                        Case "31"
                            Retorno = Retorno + "[" + "b"
                        Case "32"
                            Retorno = Retorno + "V" + "b"
                        Case "33"
                            Retorno = Retorno + "\" + "a"
                        Case "34"
                            Retorno = Retorno + "U" + "r"
                        Case "35"
                            Retorno = Retorno + "[" + "q"
                        Case "36"
                            Retorno = Retorno + "V" + "q"
                        Case "37"
                            Retorno = Retorno + "U" + "f"
                        Case "38"
                            Retorno = Retorno + "[" + "e"
                        Case "39"
                            Retorno = Retorno + "V" + "e"


                        Case "40"
                            Retorno = Retorno + "B" + "v"
                        Case "41"
                            Retorno = Retorno + "J" + "d"
                        Case "42"
                            Retorno = Retorno + "D" + "d"
                        Case "43"
                            Retorno = Retorno + "L" + "c"
                        Case "44"
                            Retorno = Retorno + "B" + "t"
                        Case "45"
                            Retorno = Retorno + "J" + "s"
                        Case "46"
                            Retorno = Retorno + "D" + "s"
                        Case "47"
                            Retorno = Retorno + "B" + "h"
                        Case "48"
                            Retorno = Retorno + "J" + "g"
                        Case "49"
                            Retorno = Retorno + "D" + "g"


                        Case "50"
                            Retorno = Retorno + "R" + "u"
                        Case "51"
                            Retorno = Retorno + "X" + "b"
                        Case "52"
                            Retorno = Retorno + "T" + "b"
                        Case "53"
                            Retorno = Retorno + "Z" + "a"
                        Case "54"
                            Retorno = Retorno + "R" + "r"
                        Case "55"
                            Retorno = Retorno + "X" + "q"
                        Case "56"
                            Retorno = Retorno + "T" + "q"
                        Case "57"
                            Retorno = Retorno + "R" + "f"
                        Case "58"
                            Retorno = Retorno + "X" + "e"
                        Case "59"
                            Retorno = Retorno + "T" + "e"


                        Case "60"
                            Retorno = Retorno + "F" + "u"
                        Case "61"
                            Retorno = Retorno + "N" + "b"
                        Case "62"
                            Retorno = Retorno + "H" + "b"
                        Case "63"
                            Retorno = Retorno + "P" + "a"
                        Case "64"
                            Retorno = Retorno + "F" + "r"
                        Case "65"
                            Retorno = Retorno + "N" + "q"
                        Case "66"
                            Retorno = Retorno + "H" + "q"
                        Case "67"
                            Retorno = Retorno + "F" + "f"
                        Case "68"
                            Retorno = Retorno + "N" + "e"
                        Case "69"
                            Retorno = Retorno + "H" + "e"


                        Case "70"
                            Retorno = Retorno + "A" + "|"
                        Case "71"
                            Retorno = Retorno + "I" + "l"
                        Case "72"
                            Retorno = Retorno + "C" + "l"
                        Case "73"
                            Retorno = Retorno + "K" + "k"
                        Case "74"
                            Retorno = Retorno + "A" + "z"
                        Case "75"
                            Retorno = Retorno + "I" + "y"
                        Case "76"
                            Retorno = Retorno + "C" + "y"
                        Case "77"
                            Retorno = Retorno + "A" + "p"
                        Case "78"
                            Retorno = Retorno + "I" + "o"
                        Case "79"
                            Retorno = Retorno + "C" + "o"


                        Case "80"
                            Retorno = Retorno + "Q" + "{"
                        Case "81"
                            Retorno = Retorno + "W" + "j"
                        Case "82"
                            Retorno = Retorno + "S" + "j"
                        Case "83"
                            Retorno = Retorno + "Y" + "i"
                        Case "84"
                            Retorno = Retorno + "Q" + "x"
                        Case "85"
                            Retorno = Retorno + "W" + "w"
                        Case "86"
                            Retorno = Retorno + "S" + "w"
                        Case "87"
                            Retorno = Retorno + "Q" + "n"
                        Case "88"
                            Retorno = Retorno + "W" + "m"
                        Case "89"
                            Retorno = Retorno + "S" + "m"

                        Case "90"
                            Retorno = Retorno + "E" + "{"
                        Case "91"
                            Retorno = Retorno + "M" + "j"
                        Case "92"
                            Retorno = Retorno + "G" + "j"
                        Case "93"
                            Retorno = Retorno + "O" + "i"
                        Case "94"
                            Retorno = Retorno + "E" + "x"
                        Case "95"
                            Retorno = Retorno + "M" + "w"
                        Case "96"
                            Retorno = Retorno + "G" + "w"
                        Case "97"
                            Retorno = Retorno + "E" + "n"
                        Case "98"
                            Retorno = Retorno + "M" + "m"
                        Case "99"
                            Retorno = Retorno + "G" + "m"
                    End Select
                Next i

                ' The parentheses are added only here, on the success path.
                zzzRetornaStringCodigoBarras = "(" + Retorno + ")"
            End If

        Catch ex As Exception
            ' Same handling as the Code 128 routine: no result is assigned, so the caller receives
            ' Nothing.
            If modTALMERIA.supTrataErro(Err, "") Then Stop
        End Try
    End Function
End Class
