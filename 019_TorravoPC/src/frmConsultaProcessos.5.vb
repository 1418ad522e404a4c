' Turns the text typed in mskPesquisaOBS into a search filter on the process query, appending it
' to the shared locCondicoes builder. The text is cut on a user-chosen separator, and each
' uppercased word becomes a LIKE clause with "*" wildcards. The clauses are joined by AND or OR.
' cmbPesquisaPalavra picks one column to search, or index 0 searches all three text columns at
' once. glbPlataforma 2 or 3 selects the SQL form, with 3 wrapping columns in UPPER. The search
' box is emptied as the words are consumed, and runtime errors go to supVerificaErro.
Imports System.ServiceModel
Imports DRAVIREL.Integracao.Contracts
Imports DRAVIREL.Integracao.Proxies
Imports IXRORA.Controlador
Imports IXRORA.Dominio
Imports IXRORA.Negocio
Imports LannoLia.modSUSQL
Imports LannoLia.modTALMERIA
Imports System.Text

Partial Class frmConsultaProcessos
    Inherits PrilaLio.SUForm


    Private Sub MontaSqlSumula()
        On Error GoTo TratErro
        Dim locOperador As String = ""
        Dim locSeparador As String = ""
        Dim locPalavraAtu As String = ""
        Dim locPosInicio As Short
        Dim locTmpWhere As String = ""
        Dim locCampoBuscar As String = ""

        ' Index 0 gives AND; any other index, including -1 when nothing is selected, gives OR.
        If (cboOperador.ListIndex = 0) Then
            locOperador = "AND"
        Else
            locOperador = "OR"
        End If

        ' Indexes 0 to 3 map to ; / \ <, and every other index, including -1, falls through to >.
        If (cboSeparador.ListIndex = 0) Then
            locSeparador = ";"
        ElseIf (cboSeparador.ListIndex = 1) Then
            locSeparador = "/"
        ElseIf (cboSeparador.ListIndex = 2) Then
            locSeparador = "\"
        ElseIf (cboSeparador.ListIndex = 3) Then
            locSeparador = "<"
        Else
            locSeparador = ">"
        End If

        ' Index 0 leaves locCampoBuscar empty, because the index-0 branches below write the three
        ' column names out explicitly.
        If (cmbPesquisaPalavra.ListIndex = 1) Then
            locCampoBuscar = "dsObservacao"
        ElseIf (cmbPesquisaPalavra.ListIndex = 2) Then
            locCampoBuscar = "dsTextoFase"
        ElseIf (cmbPesquisaPalavra.ListIndex = 3) Then
            locCampoBuscar = "dsObservacaoFase"
        End If

        ' On platform 3 the column is uppercased so it can match the words, which UCase uppercases
        ' below.
        If (glbPlataforma = 3) Then
            locCampoBuscar = "UPPER(" & locCampoBuscar & ")"
        End If

        locTmpWhere = ""

        ' A lone asterisk asks only for non-empty text. It opens "((" with no closing parenthesis,
        ' which the ")" added after the loop balances.
        If (Trim(mskPesquisaOBS.Text) = "*") Then
            'Caso seja digitado asterisco vai ser
            'pesquisado toda observacao que nao e nula ou vazia
            If (cmbPesquisaPalavra.ListIndex = 0) Then
                If (glbPlataforma = 2) Then
                    locTmpWhere = "(((dsObservacao is not Null)"
                    locTmpWhere = locTmpWhere & locOperador & " (dsTextoFase is not Null)"
                    locTmpWhere = locTmpWhere & locOperador & " (dsObservacaoFase is not Null))"
                    locTmpWhere = locTmpWhere & " OR ((TRIM(CAST(dsObservacao AS VARCHAR)) <> """")"
                    locTmpWhere = locTmpWhere & locOperador & " (TRIM(CAST(dsTextoFase AS VARCHAR)) <> """")"
                    locTmpWhere = locTmpWhere & locOperador & " (TRIM(dsObservacaoFase) <> """"))"
                ElseIf (glbPlataforma = 3) Then
                    locTmpWhere = "(((UPPER(dsObservacao) is not Null)"
                    locTmpWhere = locTmpWhere & locOperador & " (UPPER(dsTextoFase) is not Null)"
                    locTmpWhere = locTmpWhere & locOperador & " (UPPER(dsObservacaoFase) is not Null))"
                    locTmpWhere = locTmpWhere & "OR ((UPPER(TRIM(dsObservacao)) <> """")"
                    locTmpWhere = locTmpWhere & locOperador & " (UPPER(TRIM(dsTextoFase)) <> """")"
                    locTmpWhere = locTmpWhere & locOperador & " (UPPER(TRIM(dsObservacaoFase)) <> """"))"
                End If
            Else
                locTmpWhere = "((" & locCampoBuscar & " is not Null)"
            End If
            ' Clearing the box means the word loop never runs in the asterisk case, and the user
            ' sees an empty box afterwards.
            mskPesquisaOBS.Text = ""
        End If

        ' The loop eats the text from the left. For example, with separator ";" and text "ab;cd",
        ' InStr returns 3, so the word is "AB" and the remainder is "cd". The next pass finds no
        ' separator, takes "CD" and empties the box.
        Do While mskPesquisaOBS.Text.Length > 0
            ' CShort raises an overflow for positions above 32767, which sends control to
            ' TratErro.
            locPosInicio = CShort(InStr(mskPesquisaOBS.Text, locSeparador))
            If locPosInicio = 0 Then
                locPalavraAtu = UCase(mskPesquisaOBS.Text)
                mskPesquisaOBS.Text = ""
            Else
                locPalavraAtu = UCase(Strings.Left(mskPesquisaOBS.Text, locPosInicio - 1))
                mskPesquisaOBS.Text = Strings.Right(mskPesquisaOBS.Text, mskPesquisaOBS.Text.Length - locPosInicio)
            End If

            ' Empty pieces, such as the gap in "ab;;cd" or a trailing separator, add no clause.
            If locPalavraAtu <> "" Then
                ' Each double quote is doubled because the word is placed inside a double-quoted
                ' LIKE literal.
                locPalavraAtu = Replace(locPalavraAtu, """", """""")
                If (cmbPesquisaPalavra.ListIndex = 0) Then
                    ' The first word opens the group with " ((", and later words are added with
                    ' the chosen operator. Each word here matches when any one of the three
                    ' columns contains it.
                    If locTmpWhere <> "" Then
                        If (glbPlataforma = 2) Then
                            'OBSERVACAO PROCESSO ou TEXTO FASE OU OBS FASE
                            locTmpWhere = locTmpWhere & " " & locOperador & " (dsObservacao LIKE ""*" & locPalavraAtu & "*"" OR"
                            locTmpWhere = locTmpWhere & " dsTextoFase LIKE ""*" & locPalavraAtu & "*"" OR"
                            locTmpWhere = locTmpWhere & " dsObservacaoFase LIKE ""*" & locPalavraAtu & "*"")"
                        ElseIf (glbPlataforma = 3) Then
                            'OBSERVACAO PROCESSO ou TEXTO FASE OU OBS FASE
                            locTmpWhere = locTmpWhere & " " & locOperador & " (UPPER(dsObservacao) LIKE ""*" & locPalavraAtu & "*"" OR"
                            locTmpWhere = locTmpWhere & " UPPER(dsTextoFase) LIKE ""*" & locPalavraAtu & "*"" OR"
                            locTmpWhere = locTmpWhere & " UPPER(dsObservacaoFase) LIKE ""*" & locPalavraAtu & "*"")"
                        End If
                    Else
                        If (glbPlataforma = 2) Then
                            'OBSERVACAO PROCESSO ou TEXTO FASE OU OBS FASE
                            locTmpWhere = " ((dsObservacao LIKE ""*" & locPalavraAtu & "*"""
                            locTmpWhere = locTmpWhere & " OR dsTextoFase LIKE ""*" & locPalavraAtu & "*"""
                            locTmpWhere = locTmpWhere & " OR dsObservacaoFase LIKE ""*" & locPalavraAtu & "*"")"
                        ElseIf (glbPlataforma = 3) Then
                            'OBSERVACAO PROCESSO ou TEXTO FASE OU OBS FASE
                            locTmpWhere = " ((UPPER(dsObservacao) LIKE ""*" & locPalavraAtu & "*"""
                            locTmpWhere = locTmpWhere & " OR UPPER(dsTextoFase) LIKE ""*" & locPalavraAtu & "*"""
                            locTmpWhere = locTmpWhere & " OR UPPER(dsObservacaoFase) LIKE ""*" & locPalavraAtu & "*"")"
                        End If
                    End If
                Else
                    ' With one column, AND and OR words "AB" and "CD" on dsTextoFase give
                    ' ((dsTextoFase LIKE "*AB*") AND (dsTextoFase LIKE "*CD*")) after the closing
                    ' parenthesis.
                    If locTmpWhere <> "" Then
                        locTmpWhere = locTmpWhere & " " & locOperador & " (" & locCampoBuscar & " LIKE ""*" & locPalavraAtu & "*"")"
                    Else
                        locTmpWhere = " ((" & locCampoBuscar & " LIKE ""*" & locPalavraAtu & "*"")"
                    End If

                End If
                locPalavraAtu = ""
            End If
        Loop

        ' Nothing is appended when no clause was built, for example when the platform is neither 2
        ' nor 3 and index 0 is selected.
        If locTmpWhere <> "" Then
            locTmpWhere = locTmpWhere & ")"
            ' The filter is prefixed with WHERE only when locCondicoes is still empty; otherwise
            ' it is joined with AND.
            If locCondicoes.Length > 0 Then
                locCondicoes.Append(String.Format(" AND {0}", locTmpWhere))
            Else
                locCondicoes.Append(String.Format(" WHERE {0}", locTmpWhere))
            End If
        End If

        Exit Sub
TratErro:
        ' The mouse pointer is reset before the error is handled.
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        ' A result of 1 retries the failing statement, and 2 clears the form. Any other result
        ' leaves the sub with locCondicoes unchanged by this call.
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
                Exit Sub
        End Select
    End Sub


End Class
