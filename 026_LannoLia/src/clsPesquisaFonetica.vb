' Builds a phonetic search key from free text so that differently spelt words and names reduce to
' the same string. Fonetiza splits the input on spaces, passes each word to zzzConvertePalavra and
' joins the non-empty keys with single spaces. zzzConvertePalavra normalizes a word, drops listed
' articles and prepositions, then applies an ordered chain of spelling rewrites. Several of those
' rewrites go through zzzSubstituicao for replacements that depend on the neighbouring letters.
' The only state is CedilhaSomS, which is read on every word, so set it before calling Fonetiza.
Imports System.Runtime.InteropServices
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods

<ProgId("dorsaBex.clsPesquisaFonetica")> _
<VB6ObjectAttribute("dorsaBex.clsPesquisaFonetica")> _
Public Class clsPesquisaFonetica
    ''' <summary>
    ''' Defaults to True, so Ç becomes S; when False it becomes K. Changing it between calls changes
    ''' the keys produced.
    ''' </summary>
    Private glfCedilhaSomS As Boolean = True
    Public Property CedilhaSomS As Boolean
        Get
            Return glfCedilhaSomS
        End Get
        Set(ByVal value As Boolean)
            glfCedilhaSomS = value
        End Set
    End Property

    ''' <summary>
    ''' For example, "Maria da Silva" gives "MARIA SIUVA": "DA" is dropped as a stop word and the L
    ''' before V becomes U. On an exception the result is left as Nothing.
    ''' </summary>
    Public Function Fonetiza(ByVal parSequencia As String) As String
        Dim varItem As Int16
        Dim varElementos() As String ' ARREY
        Dim varElemento As String = ""
        Dim varResultado As String = ""

        Try
            varElementos = Split6(parSequencia, " ", -1, CompareMethod.Binary)
            For varItem = 0 To UBound6(varElementos, 1)
                If Trim(varElementos(varItem)) <> "" Then
                    ' The second argument is True only when the split array has a single element,
                    ' so a lone stop word such as "DE" still produces a key instead of an empty
                    ' result.
                    varElemento = zzzConvertePalavra(varElementos(varItem), (UBound6(varElementos, 1) = 0))
                    ' zzzConvertePalavra leaves its result unset when it drops a word. VB treats
                    ' Nothing as equal to "", so those words are skipped here too.
                    If varElemento <> "" Then
                        varResultado = varResultado & " " & varElemento
                    End If
                End If
            Next varItem

            ' Removes the leading space added before the first key.
            varResultado = Trim(varResultado)

            Fonetiza = varResultado
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Function

    Private Function zzzConvertePalavra(ByVal parPalavra As String, ByVal parUnicaPalavra As Boolean) As String
        Dim varAuxiliar As String = ""
        Dim varBusca As String = ""
        Dim varPosicao As Int16
        Dim varResultado As String = ""

        Try
            ' Uppercasing first means only the uppercase accented forms need replacing below.
            varBusca = UCase(parPalavra)

            If InStr(varBusca, "Á") > 0 Then varBusca = Replace(varBusca, "Á", "A")
            If InStr(varBusca, "É") > 0 Then varBusca = Replace(varBusca, "É", "E")
            If InStr(varBusca, "Í") > 0 Then varBusca = Replace(varBusca, "Í", "I")
            If InStr(varBusca, "Ó") > 0 Then varBusca = Replace(varBusca, "Ó", "O")
            If InStr(varBusca, "Ú") > 0 Then varBusca = Replace(varBusca, "Ú", "U")

            If InStr(varBusca, "Ã") > 0 Then varBusca = Replace(varBusca, "Ã", "A")
            If InStr(varBusca, "Õ") > 0 Then varBusca = Replace(varBusca, "Õ", "O")

            If InStr(varBusca, "Â") > 0 Then varBusca = Replace(varBusca, "Â", "A")
            If InStr(varBusca, "Ê") > 0 Then varBusca = Replace(varBusca, "Ê", "E")
            If InStr(varBusca, "Î") > 0 Then varBusca = Replace(varBusca, "Î", "I")
            If InStr(varBusca, "Ô") > 0 Then varBusca = Replace(varBusca, "Ô", "O")
            If InStr(varBusca, "Û") > 0 Then varBusca = Replace(varBusca, "Û", "U")

            If InStr(varBusca, "Ä") > 0 Then varBusca = Replace(varBusca, "Ä", "A")
            If InStr(varBusca, "Ë") > 0 Then varBusca = Replace(varBusca, "Ë", "E")
            If InStr(varBusca, "Ï") > 0 Then varBusca = Replace(varBusca, "Ï", "I")
            If InStr(varBusca, "Ö") > 0 Then varBusca = Replace(varBusca, "Ö", "O")
            If InStr(varBusca, "Ü") > 0 Then varBusca = Replace(varBusca, "Ü", "U")

            If InStr(varBusca, "À") > 0 Then varBusca = Replace(varBusca, "À", "A")
            If InStr(varBusca, "È") > 0 Then varBusca = Replace(varBusca, "È", "E")
            If InStr(varBusca, "Ì") > 0 Then varBusca = Replace(varBusca, "Ì", "I")
            If InStr(varBusca, "Ò") > 0 Then varBusca = Replace(varBusca, "Ò", "O")
            If InStr(varBusca, "Ù") > 0 Then varBusca = Replace(varBusca, "Ù", "U")

            If CedilhaSomS Then
                If InStr(varBusca, "Ç") > 0 Then varBusca = Replace(varBusca, "Ç", "S")
            Else
                If InStr(varBusca, "Ç") > 0 Then varBusca = Replace(varBusca, "Ç", "K")
            End If

            ' Every character outside A–Z and space is overwritten with Chr(0) in place and then
            ' removed in one pass, so digits, punctuation and letters such as Ñ vanish. From here
            ' on the word holds only letters, so the marker characters used by zzzSubstituicao
            ' can't collide with it.
            For varPosicao = 1 To Len6(varBusca)
                If InStr("ABCDEFGHIJKLMNOPQRSTUVXWYZ ", Mid(varBusca, varPosicao, 1)) = 0 Then
                    Mid(varBusca, varPosicao, 1) = Chr(0)
                End If
            Next varPosicao

            varBusca = Replace(varBusca, Chr(0), "")

            ' Exiting leaves the result as Nothing, which Fonetiza treats as empty.
            If varBusca = "" Then
                Exit Function
            End If

            ' Wrapping the word in semicolons allows whole-entry matches only: "DA" matches ";DA;"
            ' but "DAN" does not. The comparison ignores case, and a stop word is dropped only
            ' when it is not the sole element.
            If InStr(1, ";A;O;AS;OS;UM;UMA;UN;UNA;AN;E;EL;AL;DEL;AU;AUX;DA;DE;DI;DO;DU;DAS;DOS;DAL;DALLA;DALLO;DALLE;DAI;DAGLI;NEL;NELLO;NELLA;NEI;NEGLI;NELLE;NO;NA;NOS;NAS;NUM;DEI;DEGLI;DELLA;DELLO;DELLE;ALLA;ALLO;AI;AGLI;ALLE;IL;GLI;THE;LA;LO;LE;LAS;LOS;AND;ET;UND;DAS;DIE;DER;VON;OF;", ";" & varBusca & ";", vbTextCompare) > 0 And Not parUnicaPalavra Then
                Exit Function
            End If

            varResultado = ""
            varAuxiliar = ""

            ' Collapses runs of the same letter by comparing each letter with the previous one in
            ' varAuxiliar, e.g. "ANNA" becomes "ANA".
            For varPosicao = 1 To Len6(varBusca)
                If varAuxiliar <> Mid(varBusca, varPosicao, 1) Then
                    varResultado = varResultado & Mid(varBusca, varPosicao, 1)
                End If
                varAuxiliar = Mid(varBusca, varPosicao, 1)
            Next varPosicao

            varBusca = varResultado

            ' SCH is replaced before CH and SH so it becomes one X rather than SX. Every X then
            ' becomes S, so all these spellings end up as S.
            varBusca = Replace(varBusca, "SCH", "X")
            varBusca = Replace(varBusca, "CH", "X")
            varBusca = Replace(varBusca, "SH", "X")
            varBusca = Replace(varBusca, "X", "S")

            varBusca = Replace(varBusca, "PH", "F")

            varBusca = Replace(varBusca, "W", "V")
            varBusca = Replace(varBusca, "Y", "I")
            ' H is removed only after CH, SH and PH have consumed the H's that change a sound.
            varBusca = Replace(varBusca, "H", "")
            varBusca = Replace(varBusca, "Z", "S")

            ' Drops a final S after a vowel, N or M, e.g. "CASAS" becomes "CASA". The length guard
            ' keeps Mid from reading position 0.
            If Right(varBusca, 1) = "S" And Len6(varBusca) > 1 Then
                If InStr("AEIOUNM", Mid(varBusca, Len6(varBusca) - 1, 1)) > 0 Then
                    varBusca = Left(varBusca, Len6(varBusca) - 1)
                End If
            End If

            ' Drops a final R after a vowel, e.g. "AMOR" becomes "AMO".
            If Right(varBusca, 1) = "R" And Len6(varBusca) > 1 Then
                If InStr("AEIOU", Mid(varBusca, Len6(varBusca) - 1, 1)) > 0 Then
                    varBusca = Left(varBusca, Len6(varBusca) - 1)
                End If
            End If

            ' Each pass rewrites the leftmost C, so the loop ends after as many passes as there
            ' are C's. "CECILIA" becomes "SESILIA", and a final C becomes K, so "BLOC" becomes
            ' "BLOK".
            Do While InStr(varBusca, "C") > 0
                If InStr(varBusca, "C") = Len6(varBusca) Then
                    Mid(varBusca, Len6(varBusca), 1) = "K"
                ElseIf InStr("EI", Mid(varBusca, InStr(varBusca, "C") + 1, 1)) > 0 Then
                    Mid(varBusca, InStr(varBusca, "C"), 1) = "S"
                Else
                    Mid(varBusca, InStr(varBusca, "C"), 1) = "K"
                End If
            Loop

            ' Merges S pairs formed by the rewrites above. For example, "ACSE" becomes "AKSE" in
            ' the C loop and then "ASE".
            varBusca = Replace(varBusca, "SS", "S")
            varBusca = Replace(varBusca, "XS", "S")
            varBusca = Replace(varBusca, "KS", "S")

            If Left(varBusca, 1) = "S" And Len6(varBusca) > 1 Then
                If InStr("AEIOU", Mid(varBusca, 2, 1)) = 0 Then
                    varBusca = "I" & varBusca
                End If
            End If

            varBusca = zzzSubstituicao(varBusca, "B", "", "BCDFGHJKMNPQSTVWXYZ", "BI", False)
            varBusca = zzzSubstituicao(varBusca, "D", "", "BCDFGHJKMNPQSTVWXYZ", "DI", False)
            varBusca = zzzSubstituicao(varBusca, "F", "", "BCDFGHJKMNPQSTVWXYZ", "FI", False)
            varBusca = zzzSubstituicao(varBusca, "P", "", "BCDFGHJKMNPQSTVWXYZ", "PI", False)
            varBusca = zzzSubstituicao(varBusca, "T", "", "BCDFGHJKMNPQSTVWXYZ", "TI", False)

            varBusca = zzzSubstituicao(varBusca, "X", "", "BCDFGHJLKMNPQRSTVWXYZ", "S", True)
            varBusca = zzzSubstituicao(varBusca, "RS", "", "BCDFGHJLKMNPQRSTVWXYZ", "S", False)
            varBusca = Replace(varBusca, "KT", "T")

            varBusca = zzzSubstituicao(varBusca, "G", "", "EI", "J", False)
            varBusca = zzzSubstituicao(varBusca, "GU", "", "EI", "G", False)

            varBusca = Replace(varBusca, "EI", "I")
            ' Runs after the EI collapse, so every remaining E is read as I.
            varBusca = Replace(varBusca, "E", "I")

            ' L after a vowel becomes U before a consonant or at the end. "ALTO" becomes "AUTO",
            ' and "MEL" (already "MIL") becomes "MIU".
            varBusca = zzzSubstituicao(varBusca, "L", "AEIOU", "BCDFGHJKLMNPQRSTVWXYZ", "U", True)
            varBusca = Replace(varBusca, "OU", "U")
            varBusca = Replace(varBusca, "O", "U")
            varBusca = Replace(varBusca, "UU", "U")

            ' A nasal N or M after a vowel is removed before a consonant or at the end, e.g.
            ' "SANTU" becomes "SATU" and "SIN" becomes "SI".
            varBusca = zzzSubstituicao(varBusca, "N", "AEIOU", "BCDFGHJKLMNPQRSTVWXYZ", "", True)
            varBusca = zzzSubstituicao(varBusca, "M", "AEIOU", "BCDFGHJKLMNPQRSTVWXYZ", "", True)

            varBusca = zzzSubstituicao(varBusca, "QU", "", "EI", "K", True)
            varBusca = Replace(varBusca, "Q", "K")

            varBusca = zzzSubstituicao(varBusca, "G", "", "BCDFGHJKMNPQSTVWXYZ", "GI", False)

            ' Any word still ending in a consonant gets a closing I, e.g. "BLOKI".
            If InStr("BCDFGHJKLMNPQRSTVWXYZ", Right(varBusca, 1)) > 0 Then
                varBusca = varBusca & "I"
            End If

            zzzConvertePalavra = varBusca
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Function

    ''' <summary>
    ''' Replaces parProcura with parSubstituicao only where the previous letter is in
    ''' parCondicaoAnterior and the next letter is in parCondicaoPosterior; a blank set means no
    ''' condition. parAlteraNoFinal also allows a match at the very end of the word. The work is
    ''' done on a mask of the same length as parSequencia, and the original letters are restored by
    ''' position at the end.
    ''' </summary>
    Private Function zzzSubstituicao(ByVal parSequencia As String, ByVal parProcura As String, ByVal parCondicaoAnterior As String, ByVal parCondicaoPosterior As String, ByVal parSubstituicao As String, ByVal parAlteraNoFinal As Boolean) As String
        Dim varPosicao As Int16
        Dim varProcura As String = ""
        Dim varResultado As String = ""
        Dim varUnidadeTroca As String = ""
        Dim varSubstituicao As String = ""

        Try
            varProcura = parSequencia

            ' Each match is masked with one '@' per character; Replace scans non-overlapping from
            ' the left.
            varProcura = Replace(varProcura, parProcura, String6(Len6(parProcura), "@"))

            varUnidadeTroca = String6(Len6(parProcura), "@")
            varResultado = varProcura

            ' '*' marks letters that satisfy the preceding condition, and the unit to find becomes
            ' "*@…".
            If Trim(parCondicaoAnterior) <> "" Then
                For varPosicao = 1 To Len6(varProcura)

                    If InStr(parCondicaoAnterior, Mid(varProcura, varPosicao, 1)) > 0 Then
                        Mid(varResultado, varPosicao, 1) = "*"
                    End If
                Next varPosicao

                varUnidadeTroca = "*" & varUnidadeTroca
            End If

            ' '#' marks letters that satisfy the following condition, and '$' marks letters that
            ' satisfy both.
            If Trim(parCondicaoPosterior) <> "" Then
                For varPosicao = 1 To Len6(varProcura)

                    If InStr(parCondicaoPosterior, Mid(varProcura, varPosicao, 1)) > 0 Then
                        If Mid(varResultado, varPosicao, 1) = "*" Then
                            Mid(varResultado, varPosicao, 1) = "$"
                        Else
                            Mid(varResultado, varPosicao, 1) = "#"
                        End If
                    End If
                Next varPosicao

                varUnidadeTroca = varUnidadeTroca & "#"
            End If

            varProcura = varResultado

            ' The replacement keeps the mask length: a shorter text is padded with Chr(0), which
            ' is removed later. A longer one becomes a single '!', expanded after restoration,
            ' which keeps the alignment for one-letter searches. Each '-' stands for a context
            ' letter.
            If Len6(parSubstituicao) < Len6(parProcura) Then
                varSubstituicao = If(Trim(parCondicaoAnterior) <> "", "-", "") & parSubstituicao & String6(Len6(parProcura) - Len6(parSubstituicao), Chr(0)) & If(Trim(parCondicaoPosterior) <> "", "-", "")
            ElseIf Len6(parSubstituicao) = Len6(parProcura) Then
                varSubstituicao = If(Trim(parCondicaoAnterior) <> "", "-", "") & parSubstituicao & If(Trim(parCondicaoPosterior) <> "", "-", "")
            Else
                varSubstituicao = If(Trim(parCondicaoAnterior) <> "", "-", "") & "!" & If(Trim(parCondicaoPosterior) <> "", "-", "")
            End If

            ' For "ALTO" with L, the mask is "*@#*", the unit "*@#" and the replacement "-U-",
            ' giving "-U-*".
            varProcura = Replace(varProcura, varUnidadeTroca, varSubstituicao)

            ' Handles context letters marked '$' on either side of a match. The rewritten edges
            ' are emitted as '#' or '*' so that a shared letter still serves as context for the
            ' neighbouring match.
            If InStr(varProcura, "$") > 0 Then
                Mid(varSubstituicao, 1, 1) = "#"
                Mid(varSubstituicao, Len6(varSubstituicao), 1) = "*"
                varProcura = Replace(varProcura, Replace(Replace(varUnidadeTroca, "*", "$"), "#", "$"), varSubstituicao)

                Mid(varSubstituicao, Len6(varSubstituicao), 1) = "-"
                Mid(varSubstituicao, 1, 1) = "#"
                varProcura = Replace(varProcura, Replace(varUnidadeTroca, "*", "$"), varSubstituicao)

                Mid(varSubstituicao, 1, 1) = "-"
                varProcura = Replace(varProcura, varUnidadeTroca, varSubstituicao)

                Mid(varSubstituicao, Len6(varSubstituicao), 1) = "*"
                varProcura = Replace(varProcura, Replace(varUnidadeTroca, "#", "$"), varSubstituicao)
                Mid(varSubstituicao, Len6(varSubstituicao), 1) = "-"
                varProcura = Replace(varProcura, varUnidadeTroca, varSubstituicao)

            End If

            ' A match at the very end keeps its '@' because no following letter could mark '#'.
            ' With a preceding condition, it is replaced only if the letter before is '*' or '$';
            ' an empty substitution becomes Chr(0).
            If parAlteraNoFinal Then
                If Right(varProcura, 1) = "@" Then

                    If Trim(parCondicaoAnterior) <> "" Then

                        If Len6(varProcura) > 1 Then
                            If Mid(varProcura, Len6(varProcura) - 1, 1) = "*" Or Mid(varProcura, Len6(varProcura) - 1, 1) = "$" Then
                                Mid(varProcura, Len6(varProcura), 1) = If(parSubstituicao = "", Chr(0), parSubstituicao)
                            End If
                        End If
                    Else
                        Mid(varProcura, Len6(varProcura), 1) = If(parSubstituicao = "", Chr(0), parSubstituicao)
                    End If
                End If
            End If

            ' Every marker, including an unmatched '@', is put back to the letter at the same
            ' position in parSequencia.
            For varPosicao = 1 To Len6(varProcura)
                If InStr("-*#$@", Mid(varProcura, varPosicao, 1)) > 0 Then
                    Mid(varProcura, varPosicao, 1) = Mid(parSequencia, varPosicao, 1)
                End If
            Next varPosicao

            ' Removes the padding, then expands '!' into the full replacement.
            varProcura = Replace(varProcura, Chr(0), "")
            varProcura = Replace(varProcura, "!", parSubstituicao)

            zzzSubstituicao = varProcura
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Function
End Class
