' Performs whole-number arithmetic on decimal digit text of any length and uses it to convert
' numbers between decimal and a base-N symbol alphabet; it also offers two scramble calls that
' simply pass through. Values are digit strings with an optional leading "-". SomaString and
' SubtracaoString hand mixed-sign cases to each other, MultiplicacaoString sums its partial
' products with SomaString, and DivisaoString searches for the quotient using MultiplicacaoString,
' SubtracaoString and the halving helper. ConverteBaseNDecimal sums digit × base^position through
' PotenciaString, while ConverteDecimalBaseN divides by the base repeatedly and maps each
' remainder to a symbol. Exceptions go to supTrataErro, and the function returns whatever result
' had been assigned before the error.
Imports VBLibrary

''' <summary>
''' The ProgId lets COM clients create this class by the name "dorsaBex.clsCriptografia".
''' </summary>
<System.Runtime.InteropServices.ProgIdAttribute("dorsaBex.clsCriptografia"), VBLibrary.VB6ObjectAttribute("dorsaBex.clsCriptografia")>
Public Class clsCriptografia

    'dorsaBex - Criptografia
    ' ----------------------------------------------------------------------------------------------------------------
    ' Data Criação: (07/05/2016 )  Data Últ. Atualização: ( / / )
    ' ----------------------------------------------------------------------------------------------------------------
    ' Descrição: Classe de métodos de criptografia
    ' ----------------------------------------------------------------------------------------------------------------

    Private Const STRINGS_CRIPTOGRAFIA As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"


    ''' <summary>
    ''' Each character's 0-based position in the alphabet is its digit value. A character missing
    ''' from the alphabet, or one whose value is parBase or more, makes the result "". An empty
    ''' parValor gives "0". Example: "1F" in base 16 gives digits 1 and 15, so 15×16^0 + 1×16^1 =
    ''' "31".
    ''' </summary>
    Public Function ConverteBaseNDecimal(ByVal parValor As String, ByVal parBase As Int16, Optional ByVal parCaracteresBase As String = "") As String
        Dim strValorMultiplicar As String = ""
        Dim strStringCriptografia As String = ""
        Dim strValor() As String
        Dim strPotencia As String = ""
        Dim strRetorno As String = ""

        Dim intCont As Int16
        Dim intPos As Int16
        Dim intExpoente As Int16

        Try

            If parCaracteresBase <> "" Then
                strStringCriptografia = parCaracteresBase
            Else
                strStringCriptografia = STRINGS_CRIPTOGRAFIA
            End If

            ' Slot 0 is never filled; digits are stored from index 1, which is why the summing
            ' loop stops at 1.
            ReDim strValor(0)

            For intCont = 1 To VB6Methods.Len6(parValor)

                ' InStr returns 0 when the character is absent, so intPos becomes -1 and the next
                ' check rejects it.
                intPos = CShort(InStr(strStringCriptografia, Mid$(parValor, intCont, 1)) - 1)
                If intPos < 0 Or intPos >= parBase Then
                    ConverteBaseNDecimal = ""
                    Exit Function
                End If

                ReDim Preserve strValor(VB6ArrayMethods.UBound6(strValor, 1) + 1)
                strValor(VB6ArrayMethods.UBound6(strValor, 1)) = CStr(intPos)

                strRetorno = strRetorno & "-" & CStr(intPos)


            Next intCont

            ' Summing starts from "0" and walks from the last digit (least significant) with the
            ' exponent rising from 0.
            strRetorno = "0"
            intExpoente = 0
            For intCont = VB6ArrayMethods.UBound6(strValor, 1) To 1 Step -1
                ' The power is rebuilt by repeated multiplication for every digit, so the cost
                ' grows quickly with the length of the input.
                strPotencia = PotenciaString(CStr(parBase), CStr(intExpoente))

                strValorMultiplicar = MultiplicacaoString(strValor(intCont), strPotencia)

                strRetorno = SomaString(strRetorno, strValorMultiplicar)
                intExpoente = intExpoente + 1
            Next intCont

            ConverteBaseNDecimal = strRetorno

        Catch objException As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

        Exit Function

    End Function



    ''' <summary>
    ''' Returns "" when parBase exceeds the alphabet length. Only the first parBase symbols are
    ''' used, and remainder r maps to the symbol at position r+1. Example: "31" in base 16 divides
    ''' to quotient 1, remainder 15 ("F"), then quotient 0, remainder 1 ("1"), giving "1F".
    ''' </summary>
    Public Function ConverteDecimalBaseN(ByVal parValor As String, ByVal parBase As Int16, Optional ByVal parCaracteresBase As String = "") As String
        Dim strRetorno As String
        Dim strRestoAnterior As String = ""
        Dim strResto As String = ""
        Dim strLetra As String = ""
        Dim strQuociente As String = ""
        Dim strStringCriptografia As String = ""

        Try

            If parCaracteresBase <> "" Then
                strStringCriptografia = parCaracteresBase
            Else
                strStringCriptografia = STRINGS_CRIPTOGRAFIA
            End If

            If parBase > VB6Methods.Len6(strStringCriptografia) Then
                ConverteDecimalBaseN = ""
                Exit Function
            Else
                'Monto minha base de letras para fazer a converção
                strStringCriptografia = Microsoft.VisualBasic.Left(strStringCriptografia, parBase)

                strQuociente = DivisaoString(parValor, CStr(parBase), strResto)
                strRestoAnterior = strResto
                ' The loop runs while the quotient is nonzero. The test compares text against a
                ' run of zeros of equal length, which orders equal-length digit strings the same
                ' way as their numbers. DivisaoString strips leading zeros, so a zero quotient
                ' arrives as "0".
                Do While strQuociente > VB6Methods.String6(VB6Methods.Len6(strQuociente), "0")
                    strLetra = zzzBuscaLetra(strResto, strStringCriptografia) & strLetra

                    strQuociente = DivisaoString(strQuociente, CStr(parBase), strResto)
                    strRestoAnterior = strResto & "-" & strRestoAnterior
                Loop

                ' The last remainder becomes the leading symbol. zzzRetiraZero then removes
                ' leading "0" characters, which is the zero digit only when the alphabet starts
                ' with "0".
                strLetra = zzzBuscaLetra(strResto, strStringCriptografia) & strLetra
                strRetorno = zzzRetiraZero(strLetra)

                ConverteDecimalBaseN = strRetorno
            End If

        Catch objException As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

        Exit Function

    End Function


    ''' <summary>
    ''' The status code and the parRetorno output both come straight from supDesembaralhaString.
    ''' </summary>
    Public Function DesembaralhaString(ByVal parStringaEmbaralharChr As String, ByRef parRetorno As String) As Int16

        DesembaralhaString = supDesembaralhaString(parStringaEmbaralharChr, parRetorno)

    End Function


    ''' <summary>
    ''' Integer division of digit strings: it returns the quotient and puts the remainder in
    ''' parResto. A divisor of "0" returns "" and leaves parResto untouched. The quotient is
    ''' negative when exactly one operand is negative, and the remainder takes the dividend's sign.
    ''' Example: -7 / 2 gives "-3" with remainder "-1".
    ''' </summary>
    Public Function DivisaoString(ByVal parDividendo As String, ByVal parDivisor As String, ByRef parResto As String) As String
        Dim strCoeficiente As String = ""
        Dim strCoefAux As String = ""
        Dim strMultiplicador As String = ""
        Dim strDividendoAux As String = ""

        Dim sinalPositivo As Boolean
        Dim sinalPositivoAux As Boolean

        Try

            parDividendo = zzzRetiraZero(Trim(parDividendo))
            parDivisor = zzzRetiraZero(Trim(parDivisor))

            If parDivisor = "0" Then
                DivisaoString = "" '("Divisão por zero.")
                Exit Function
            End If


            ' Despite its name, each flag is True when the value begins with "-".
            sinalPositivo = (Microsoft.VisualBasic.Left(parDividendo, 1) = "-")
            If sinalPositivo Then parDividendo = Replace(parDividendo, "-", "")

            sinalPositivoAux = (Microsoft.VisualBasic.Left(parDivisor, 1) = "-")
            If sinalPositivoAux Then parDivisor = Replace(parDivisor, "-", "")


            If parDividendo = "" Or parDivisor = "" Then
                DivisaoString = "" '("Divisão com base nula.")
                Exit Function
            End If

            ' The signs are already stripped, so these comparisons are by magnitude.
            If zzzComparaStrings(parDividendo, parDivisor) = enuComparacao.eIgual Then
                DivisaoString = "1"
                parResto = "0"
            ElseIf zzzComparaStrings(parDividendo, parDivisor) = enuComparacao.eMenor Then
                DivisaoString = "0"
                parResto = parDividendo
            Else
                ' The candidate quotient starts at the dividend, and the step starts there too,
                ' halved with rounding up on each pass so it never drops below 1. The candidate
                ' moves down when divisor×candidate overshoots and up when it falls short. It
                ' stops when divisor×(candidate−1) < dividend < divisor×candidate, or when the
                ' product is exact. Example 7/2: step 4 gives 3, step 2 gives 5, step 1 gives 4; 8
                ' > 7 and 6 < 7, so the quotient is 3 and the remainder 1.
                strDividendoAux = parDividendo
                strMultiplicador = parDivisor

                strCoefAux = strDividendoAux
                strCoeficiente = strCoefAux

                Do
                    strCoeficiente = funDividePorDois(strCoeficiente)

                    If zzzComparaStrings(MultiplicacaoString(strMultiplicador, strCoefAux), strDividendoAux) = enuComparacao.eMaior Then
                        If zzzComparaStrings(SubtracaoString(MultiplicacaoString(strMultiplicador, strCoefAux), strMultiplicador), strDividendoAux) = enuComparacao.eMenor Then
                            DivisaoString = SubtracaoString(strCoefAux, 1)
                            parResto = SubtracaoString(strDividendoAux, MultiplicacaoString(DivisaoString, strMultiplicador))
                            Exit Do
                        Else
                            strCoefAux = SubtracaoString(strCoefAux, strCoeficiente)
                        End If
                    ElseIf zzzComparaStrings(MultiplicacaoString(strMultiplicador, strCoefAux), strDividendoAux) = enuComparacao.eMenor Then
                        strCoefAux = SomaString(strCoefAux, strCoeficiente)
                    Else
                        DivisaoString = strCoefAux
                        parResto = "0"
                        Exit Do
                    End If
                Loop
            End If

            ' Sign rules: both negative gives a positive quotient and a negative remainder; only
            ' the divisor negative negates the quotient; only the dividend negative negates both.
            If ((sinalPositivoAux And sinalPositivo)) Then
                DivisaoString = Replace(DivisaoString, "-", "")
                parResto = Replace(parResto, "-", "")
                parResto = "-" & parResto
            ElseIf ((sinalPositivoAux And Not sinalPositivo)) Then
                DivisaoString = Replace(DivisaoString, "-", "")
                DivisaoString = "-" & DivisaoString
                parResto = Replace(parResto, "-", "")
            ElseIf ((Not sinalPositivoAux And sinalPositivo)) Then
                DivisaoString = Replace(DivisaoString, "-", "")
                DivisaoString = "-" & DivisaoString
                parResto = Replace(parResto, "-", "")
                parResto = "-" & parResto
            ElseIf ((Not sinalPositivoAux And Not sinalPositivo)) Then
                DivisaoString = Replace(DivisaoString, "-", "")
                parResto = Replace(parResto, "-", "")
            End If
            ' Re-stripping removes leading zeros left by the subtraction inside the search.
            parResto = zzzRetiraZero(Trim(parResto))
            DivisaoString = zzzRetiraZero(Trim(DivisaoString))

        Catch objException As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

        Exit Function
    End Function


    ''' <summary>
    ''' The status code and the parRetorno output both come straight from supEmbaralhaString.
    ''' </summary>
    Public Function EmbaralhaString(ByVal parStringEmbaralharChr As String, ByRef parRetorno As String) As Int16

        EmbaralhaString = supEmbaralhaString(parStringEmbaralharChr, parRetorno)

    End Function


    ''' <summary>
    ''' Halves a non-negative digit string, rounding up, by long division one digit at a time; ""
    ''' returns "0". Each pass appends digits to a running partial until it reaches the divisor,
    ''' recording a quotient digit for each one, then carries the remainder into the next pass. One
    ''' is added when the final remainder is nonzero: "7" gives "4", "14" gives "7", "1" gives "1".
    ''' </summary>
    Private Function funDividePorDois(ByVal parValor As String) As String
        Dim strRest As String = ""
        Dim intCont As Int16
        Dim strMultiplicador As String = ""
        Dim strAuxtemp As String = ""
        Dim strCoefAux As String = ""
        Dim strResto As String = ""
        Dim strQuociente As String = ""

        Try

            If parValor = "" Then
                funDividePorDois = "0"
                Exit Function
            End If

            strMultiplicador = "2"
            strCoefAux = parValor

            Do
                ' intCont keeps its value between passes, so each For resumes just after the digit
                ' where the previous pass stopped.
                For intCont = intCont + 1 To VB6Methods.Len6(strCoefAux)
                    strAuxtemp = strAuxtemp & Mid$(strCoefAux, intCont, 1)

                    ' Padding the partial and the divisor to the same length makes the text
                    ' comparison below order them numerically.
                    If VB6Methods.Len6(strAuxtemp) < VB6Methods.Len6(strMultiplicador) Then
                        strAuxtemp = VB6Methods.String6(VB6Methods.Len6(strMultiplicador) - VB6Methods.Len6(strAuxtemp), "0") & strAuxtemp
                    ElseIf VB6Methods.Len6(strAuxtemp) > VB6Methods.Len6(strMultiplicador) Then
                        strMultiplicador = VB6Methods.String6(VB6Methods.Len6(strAuxtemp) - VB6Methods.Len6(strMultiplicador), "0") & strMultiplicador
                    End If

                    ' The integer division operator converts both strings to numbers implicitly,
                    ' so the partial must contain only digits.
                    strResto = strResto & supStr(strAuxtemp \ strMultiplicador)
                    If strAuxtemp >= strMultiplicador Then Exit For
                Next intCont

                ' The remainder of this pass, with its leading zeros removed, becomes the partial
                ' that the next digits are appended to.
                strRest = supStr(strAuxtemp - (strAuxtemp \ strMultiplicador) * strMultiplicador)
                strAuxtemp = zzzRetiraZero(strRest)
                strRest = zzzRetiraZero(strRest)
                strQuociente = zzzRetiraZero(strResto)
            Loop While intCont < VB6Methods.Len6(strCoefAux)

            strQuociente = zzzRetiraZero(strResto)
            ' Comparing the text with 0 converts it numerically; a nonzero remainder triggers the
            ' round-up.
            If strRest > 0 Then
                strQuociente = SomaString(strQuociente, 1)
            End If

            funDividePorDois = strQuociente

        Catch objException As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

        Exit Function
    End Function


    ''' <summary>
    ''' Schoolbook multiplication; an empty operand returns "". Every "." is removed. The digits
    ''' after "," in each operand are counted, and a comma is put back that many places from the
    ''' right. Example: "12"×"34" gives partials 48 and 360 (36 shifted one place), which sum to
    ''' "408"; "1,5"×"2" gives "3,0".
    ''' </summary>
    Public Function MultiplicacaoString(ByVal parMultiplicando As String, ByVal parMultiplicador As String) As String
        Dim intNumDecimais As Int16
        Dim intLenMulti As Int16
        Dim intLenMult As Int16
        Dim strAux As String = ""
        Dim strMulti As String = ""
        Dim strMultiplicacao As String = ""
        Dim strResultado As String = ""

        Dim sinalPositivo As Boolean
        Dim sinalPositivoAux As Boolean

        Try
            If parMultiplicando = "" Or parMultiplicador = "" Then
                MultiplicacaoString = ""
                Exit Function
            End If

            sinalPositivo = (Microsoft.VisualBasic.Left(parMultiplicando, 1) = "-")
            If sinalPositivo Then parMultiplicando = Replace(parMultiplicando, "-", "")

            sinalPositivoAux = (Microsoft.VisualBasic.Left(parMultiplicador, 1) = "-")
            If sinalPositivoAux Then parMultiplicador = Replace(parMultiplicador, "-", "")

            If InStr(parMultiplicando, ".") > 0 Then parMultiplicando = Replace(parMultiplicando, ".", "")
            If InStr(parMultiplicador, ".") > 0 Then parMultiplicador = Replace(parMultiplicador, ".", "")

            If InStr(parMultiplicando, ",") > 0 Then
                intNumDecimais = VB6Methods.Len6(Microsoft.VisualBasic.Right(parMultiplicando, VB6Methods.Len6(parMultiplicando) - InStr(parMultiplicando, ",")))
                parMultiplicando = Replace(parMultiplicando, ",", "")
            End If
            If InStr(parMultiplicador, ",") > 0 Then
                intNumDecimais = intNumDecimais + VB6Methods.Len6(Microsoft.VisualBasic.Right(parMultiplicador, VB6Methods.Len6(parMultiplicador) - InStr(parMultiplicador, ",")))
                parMultiplicador = Replace(parMultiplicador, ",", "")
            End If
            strResultado = ""
            Dim intVaium As Int16 = 0
            strMulti = "0"
            ' Walks the multiplier's digits from right to left; intVaium counts the zeros appended
            ' to shift each partial product.
            For intLenMult = VB6Methods.Len6(parMultiplicador) To 1 Step -1
                strAux = ""
                For intLenMulti = VB6Methods.Len6(parMultiplicando) To 1 Step -1
                    ' A digit product plus carry is at most 9×9+8 = 89, so it has at most two
                    ' characters: the tens become the carry and the units the digit.
                    strMultiplicacao = CStr(CDbl(Mid$(parMultiplicando, intLenMulti, 1)) * CDbl(Mid$(parMultiplicador, intLenMult, 1)) + CDbl(strMulti))
                    If CDbl(strMultiplicacao) > 9 Then
                        strMulti = Microsoft.VisualBasic.Left(strMultiplicacao, 1)
                        strMultiplicacao = Microsoft.VisualBasic.Right(strMultiplicacao, 1)
                    Else
                        strMulti = "0"
                    End If
                    strAux = strMultiplicacao & strAux
                Next intLenMulti
                ' The final carry leads the partial; Space followed by Replace appends intVaium
                ' zeros.
                strAux = strMulti & strAux & Space(intVaium)
                strAux = Replace(strAux, " ", "0")
                strMulti = "0"
                intVaium = intVaium + 1
                strResultado = SomaString(strAux, strResultado)
            Next intLenMult


            strResultado = zzzRetiraZero(strResultado)

            ' The result is negative when exactly one operand was negative.
            If sinalPositivo And sinalPositivoAux Then
                strResultado = Replace(strResultado, "-", "")
            ElseIf sinalPositivo And Not sinalPositivoAux Then
                strResultado = Replace(strResultado, "-", "")
                strResultado = "-" & strResultado
            ElseIf Not sinalPositivo And sinalPositivoAux Then
                strResultado = Replace(strResultado, "-", "")
                strResultado = "-" & strResultado
            ElseIf Not sinalPositivo And Not sinalPositivoAux Then
                strResultado = Replace(strResultado, "-", "")
            End If

            ' The comma goes in after the sign is set, so a "-" stays at the front.
            If intNumDecimais > 0 Then
                strResultado = Microsoft.VisualBasic.Left(strResultado, VB6Methods.Len6(strResultado) - intNumDecimais) & "," & Microsoft.VisualBasic.Right(strResultado, intNumDecimais)
            End If

            MultiplicacaoString = strResultado

        Catch objException As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

        Exit Function

    End Function



    ''' <summary>
    ''' The exponent is compared numerically. Zero or below returns "1" for any non-empty base, and
    ''' "1" returns the base unchanged. Otherwise the base is multiplied in exponent−1 more times,
    ''' so "16","2" gives "256". The exponent becomes the Int16 loop bound, so it must fit that
    ''' range.
    ''' </summary>
    Public Function PotenciaString(ByVal parBase As String, ByVal parExpoente As String) As String
        Dim strAux As String = ""
        Dim intCont As Int16

        Try
            If parBase = "" Then
                PotenciaString = ""
                Exit Function
            End If

            If parExpoente <= 0 Then
                PotenciaString = "1"
                Exit Function
            ElseIf parExpoente = "1" Then
                PotenciaString = parBase
                Exit Function
            End If

            strAux = parBase

            For intCont = 1 To parExpoente - 1
                strAux = MultiplicacaoString(strAux, parBase)
            Next

            PotenciaString = strAux

        Catch objException As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

        Exit Function
    End Function


    ''' <summary>
    ''' Signs are stripped and the shorter value is padded with leading zeros. Mixed signs go to
    ''' SubtracaoString on the magnitudes: −a + b gives b − a when |a| ≤ |b|, and −(a − b)
    ''' otherwise; a + (−b) gives a − b. Same-sign values are added digit by digit, right to left,
    ''' with a carry, and get "-" when both are negative. Example: 58 + 67 gives 15 (digit 5, carry
    ''' 1), then 12 (digit 2, carry 1), so "125".
    ''' </summary>
    Public Function SomaString(ByVal parValor1 As String, ByVal parValor2 As String) As String
        Dim intPosString As Int16
        Dim strValor As String = ""
        Dim strRetorno As String = ""
        Dim strVaium As String = ""

        Dim sinalPositivo As Boolean
        Dim sinalPositivoAux As Boolean

        Try

            strVaium = "0"
            sinalPositivo = (Microsoft.VisualBasic.Left(parValor1, 1) = "-")
            If sinalPositivo Then parValor1 = Replace(parValor1, "-", "")

            sinalPositivoAux = (Microsoft.VisualBasic.Left(parValor2, 1) = "-")
            If sinalPositivoAux Then parValor2 = Replace(parValor2, "-", "")

            If VB6Methods.Len6(parValor1) > VB6Methods.Len6(parValor2) Then
                parValor2 = zzzColocaZero(parValor2, VB6Methods.Len6(parValor1) - VB6Methods.Len6(parValor2))
            ElseIf VB6Methods.Len6(parValor2) > VB6Methods.Len6(parValor1) Then
                parValor1 = zzzColocaZero(parValor1, VB6Methods.Len6(parValor2) - VB6Methods.Len6(parValor1))
            End If

            If (sinalPositivo And Not sinalPositivoAux) Then
                If zzzComparaStrings(parValor1, parValor2) = enuComparacao.eMaior Then
                    strRetorno = SubtracaoString(parValor1, parValor2)
                    strRetorno = Replace(strRetorno, "-", "")
                    strRetorno = "-" & strRetorno
                Else
                    strRetorno = SubtracaoString(parValor2, parValor1)
                End If
                SomaString = strRetorno
                Exit Function
            ElseIf (sinalPositivoAux And Not sinalPositivo) Then
                SomaString = SubtracaoString(parValor1, parValor2)
                Exit Function
            End If

            If VB6Methods.Len6(parValor1) > VB6Methods.Len6(parValor2) Then
                parValor2 = zzzColocaZero(parValor2, VB6Methods.Len6(parValor1) - VB6Methods.Len6(parValor2))
            ElseIf VB6Methods.Len6(parValor2) > VB6Methods.Len6(parValor1) Then
                parValor1 = zzzColocaZero(parValor1, VB6Methods.Len6(parValor2) - VB6Methods.Len6(parValor1))
            End If

            For intPosString = VB6Methods.Len6(parValor1) To 1 Step -1
                ' Int turns each digit character into a number, so + adds numerically and the
                ' strVaium text is converted as well; the largest total is 9+9+1 = 19.
                strValor = Int(Mid$(parValor1, intPosString, 1)) + Int(Mid$(parValor2, intPosString, 1)) + strVaium
                If Int(strValor) > 9 Then
                    strVaium = Microsoft.VisualBasic.Left(strValor, 1)
                    strValor = Microsoft.VisualBasic.Right(strValor, 1)
                Else
                    strVaium = "0"
                End If
                strRetorno = strValor & strRetorno
            Next intPosString

            ' Any leftover carry becomes the new leading digit.
            strRetorno = zzzRetiraZero(strVaium & strRetorno)
            If ((sinalPositivo And sinalPositivoAux)) Then
                strRetorno = Replace(strRetorno, "-", "")
                strRetorno = "-" & strRetorno
            End If
            SomaString = strRetorno

        Catch objException As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

        Exit Function
    End Function

    ''' <summary>
    ''' Signs are stripped and the values padded to equal length. If the first magnitude is smaller,
    ''' the two are swapped and blnAuxValor1 records it, so the digit loop always subtracts the
    ''' smaller from the larger. Mixed signs use SomaString on the magnitudes: −a − b = −(a + b) and
    ''' a − (−b) = a + b. The arguments passed between SomaString and SubtracaoString carry no sign,
    ''' so the call chain ends after one hop.
    ''' </summary>
    Public Function SubtracaoString(ByVal parValor1 As String, ByVal parValor2 As String) As String
        Dim intPosString As Int16
        Dim intcont As Int16
        Dim sinalPositivo As Boolean
        Dim strValor1 As String = ""
        Dim strValor2 As String = ""
        Dim strResultado As String = ""
        Dim strRetorno As String = ""
        Dim blnVaium As Boolean
        Dim strValor1Chr As String = ""
        Dim strValor2Chr As String = ""
        Dim strresultadoAux As String = ""
        Dim sinalPositivoAux As Boolean
        Dim blnAuxValor1 As Boolean

        Try

            sinalPositivo = (Microsoft.VisualBasic.Left(parValor1, 1) = "-")
            If sinalPositivo Then parValor1 = Replace(parValor1, "-", "")

            sinalPositivoAux = (Microsoft.VisualBasic.Left(parValor2, 1) = "-")
            If sinalPositivoAux Then parValor2 = Replace(parValor2, "-", "")

            If VB6Methods.Len6(parValor1) > VB6Methods.Len6(parValor2) Then
                parValor2 = zzzColocaZero(parValor2, VB6Methods.Len6(parValor1) - VB6Methods.Len6(parValor2))
            ElseIf VB6Methods.Len6(parValor2) > VB6Methods.Len6(parValor1) Then
                parValor1 = zzzColocaZero(parValor1, VB6Methods.Len6(parValor2) - VB6Methods.Len6(parValor1))
            End If

            blnAuxValor1 = (zzzComparaStrings(parValor1, parValor2) = enuComparacao.eMenor)
            If blnAuxValor1 Then
                Dim strAux As String
                strAux = parValor1
                parValor1 = parValor2
                parValor2 = strAux
            End If

            strValor1 = parValor1
            strValor2 = parValor2

            If sinalPositivo And Not sinalPositivoAux Then
                strRetorno = SomaString(parValor1, parValor2)
                If parValor1 >= parValor2 Then
                    strRetorno = Replace(strRetorno, "-", "")
                    strRetorno = "-" & strRetorno
                End If
                SubtracaoString = strRetorno
                Exit Function
            ElseIf sinalPositivoAux And Not sinalPositivo Then
                strRetorno = SomaString(parValor1, parValor2)
                If parValor1 < parValor2 Then
                    strRetorno = Replace(strRetorno, "-", "")
                    strRetorno = "-" & strRetorno
                End If
                SubtracaoString = strRetorno
                Exit Function
            End If

            ' Each pass takes the last digit of both operands and then drops it, building the
            ' result from right to left.
            Do
                intPosString = VB6Methods.Len6(parValor1)
                strValor1Chr = Mid$(parValor1, intPosString, 1)
                strValor2Chr = Mid$(parValor2, intPosString, 1)
                If strValor1Chr >= strValor2Chr Then
                    strresultadoAux = strValor1Chr
                Else
                    ' To borrow, the walk moves left: zero digits become "9" and the first nonzero
                    ' digit is decremented, while the current digit gets a "1" in front (adding
                    ' ten). Padding the bottom digit to two characters, such as "07", makes the
                    ' test on the loop false once the top digit is "12". Example 52 − 17: 2 < 7
                    ' borrows from 5, then 12 − 7 = 5 and 4 − 1 = 3, giving "35".
                    intcont = intPosString
                    blnVaium = False

                    Do While strValor1Chr <= strValor2Chr
                        If intcont = 1 Then
                            Exit Do
                        ElseIf Mid$(parValor1, intcont - 1, 1) > 0 Then
                            If Not blnVaium Then
                                strValor1Chr = "1" & strValor1Chr
                                strresultadoAux = strValor1Chr
                                blnVaium = True
                            End If

                            If intcont > 1 Then
                                Mid$(parValor1, intcont - 1, 1) = Mid$(parValor1, intcont - 1, 1) - 1
                            End If
                            intcont = intcont - 1
                        Else
                            Mid$(parValor1, intcont - 1, 1) = "9"
                            intcont = intcont - 1
                        End If

                        If VB6Methods.Len6(strValor1Chr) > VB6Methods.Len6(strValor2Chr) Then
                            strValor2Chr = zzzColocaZero(strValor2Chr, VB6Methods.Len6(strValor1Chr) - VB6Methods.Len6(strValor2Chr))
                        ElseIf VB6Methods.Len6(strValor2Chr) > VB6Methods.Len6(strValor1Chr) Then
                            strValor1Chr = zzzColocaZero(strValor1Chr, VB6Methods.Len6(strValor2Chr) - VB6Methods.Len6(strValor1Chr))
                        End If

                    Loop
                    intPosString = intPosString - 1
                End If
                strResultado = Int(strresultadoAux) - Int(strValor2Chr) & strResultado
                parValor1 = Microsoft.VisualBasic.Left(parValor1, VB6Methods.Len6(parValor1) - 1)
                parValor2 = Microsoft.VisualBasic.Left(parValor2, VB6Methods.Len6(parValor2) - 1)

                strValor1Chr = ""
                strValor2Chr = ""
                strresultadoAux = ""

                strRetorno = strResultado
            Loop Until parValor1 = ""

            ' If the operands were swapped and neither was negative, the result gets "-" (17 − 52
            ' gives "-35"). If they were swapped and both were negative, |b| − |a| stays positive.
            ' If they were not swapped and both were negative, the result gets "-".
            If blnAuxValor1 Then
                If strValor2 < strValor1 And Not (sinalPositivo) And Not (sinalPositivoAux) Then
                    strRetorno = Replace(strRetorno, "-", "")
                    strRetorno = "-" & strRetorno
                End If
            ElseIf ((sinalPositivo And sinalPositivoAux)) Then
                strRetorno = Replace(strRetorno, "-", "")
                strRetorno = "-" & strRetorno
            End If
            strRetorno = zzzRetiraZero(strRetorno)
            ' Equal operands can produce "-0"; this turns it into "0".
            If zzzRetiraZero(strRetorno) = "-0" Then strRetorno = Replace(strRetorno, "-", "")

            SubtracaoString = strRetorno

        Catch objException As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

        Exit Function
    End Function

    ''' <summary>
    ''' Puts parNrZeros zeros after any leading "-". A negative input gets one extra zero: "-5"
    ''' padded by 2 gives "-0005".
    ''' </summary>
    Private Function zzzColocaZero(ByVal parString As String, ByVal parNrZeros As Int16) As String
        Dim intCont As Int16
        Dim strRetorno As String
        Dim sinalPositivo As Boolean

        Try
            sinalPositivo = (Microsoft.VisualBasic.Left(parString, 1) = "-")
            If sinalPositivo Then
                parString = Replace(parString, "-", "")
                parNrZeros = parNrZeros + 1
            End If
            strRetorno = parString
            For intCont = 1 To parNrZeros
                strRetorno = "0" & strRetorno
            Next intCont
            If sinalPositivo Then strRetorno = "-" & strRetorno
            zzzColocaZero = strRetorno

        Catch objException As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Function


    ''' <summary>
    ''' Compares digit strings by magnitude: the shorter one is padded with leading zeros, then the
    ''' first differing character decides. "9" against "10" becomes "09" against "10", giving
    ''' eMenor. A "-" would be compared as an ordinary character, so callers strip signs first.
    ''' After an error the result is eIgual.
    ''' </summary>
    Private Function zzzComparaStrings(ByVal parValor1 As String, ByVal parValor2 As String) As enuComparacao
        Dim intPosString As Int16
        Try

            If VB6Methods.Len6(parValor1) > VB6Methods.Len6(parValor2) Then
                parValor2 = Space(VB6Methods.Len6(parValor1) - VB6Methods.Len6(parValor2)) & parValor2
                parValor2 = Replace(parValor2, " ", "0")
            ElseIf VB6Methods.Len6(parValor1) < VB6Methods.Len6(parValor2) Then
                parValor1 = Space(VB6Methods.Len6(parValor2) - VB6Methods.Len6(parValor1)) & parValor1
                parValor1 = Replace(parValor1, " ", "0")
            End If

            For intPosString = 1 To VB6Methods.Len6(parValor1)
                If Mid$(parValor1, intPosString, 1) > Mid$(parValor2, intPosString, 1) Then
                    zzzComparaStrings = enuComparacao.eMaior
                    Exit Function
                ElseIf Mid$(parValor1, intPosString, 1) < Mid$(parValor2, intPosString, 1) Then
                    zzzComparaStrings = enuComparacao.eMenor
                    Exit Function
                End If
            Next intPosString

            zzzComparaStrings = enuComparacao.eIgual

        Catch objException As Exception
            If supTrataErro(Err, "") Then Stop
            zzzComparaStrings = enuComparacao.eIgual
        End Try
    End Function

    ''' <summary>
    ''' Remainder r selects the symbol at position r+1; Mid$ returns "" when r lies past the end of
    ''' the alphabet.
    ''' </summary>
    Private Function zzzBuscaLetra(ByVal parValor As String, ByVal parStringCriptografia As String) As String
        zzzBuscaLetra = Mid$(parStringCriptografia, CDbl(parValor) + 1, 1)

    End Function

    ''' <summary>
    ''' Strips leading zeros but keeps one digit and any "-": "-007" gives "-7", "000" gives "0", ""
    ''' stays "". Each pass removes at most one character, so a loop bound fixed at the starting
    ''' length is enough.
    ''' </summary>
    Private Function zzzRetiraZero(ByVal parString As String) As String
        Dim intCont As Int16
        Dim sinalPositivo As Boolean
        Try
            sinalPositivo = (Microsoft.VisualBasic.Left(parString, 1) = "-")
            If sinalPositivo Then parString = Replace(parString, "-", "")
            For intCont = 1 To VB6Methods.Len6(parString)
                If Mid$(parString, 1, 1) <> "0" Or VB6Methods.Len6(parString) = 1 Then
                    Exit For
                Else
                    parString = Replace(parString, "0", "", 1, 1)
                End If
            Next intCont
            If sinalPositivo Then parString = "-" & parString
            zzzRetiraZero = parString

        Catch objException As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Function

    ''' <summary>
    ''' Comparison results returned by zzzComparaStrings: the first value greater than, less than,
    ''' or equal to the second.
    ''' </summary>
    Friend Enum enuComparacao
        eMaior = 1
        eMenor = 2
        eIgual = 3
    End Enum


End Class
