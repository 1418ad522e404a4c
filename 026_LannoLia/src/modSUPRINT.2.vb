' Converts the report file named by glbNomeArquivoDisco into an HTML page or a PCL printer stream
' and returns the new file's path, or an empty string when nothing usable was produced. In the
' report file, control lines start with Chr(14), and both converters read it one line at a time.
' They share the same marker rules: <N> bolds only the next ordinary line, Chr(12) starts a new
' page, and a line holding VOLTA_INICIO_LINHA makes the line after it overprint the next ordinary
' line. The PCL converter also copies the header files listed in the report definition into the
' output. It then sets the page from the default printer's attributes and turns font and
' line-spacing markers into escape sequences.
Imports VBLibrary.VB6Constants
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6FileMethods
Imports VBLibrary.VB6Enums
Imports System.Runtime.InteropServices
Imports System.Data.Odbc

Partial Public Module modSUPRINT

    ''' <summary>
    ''' Builds an HTML copy of the report beside the source file, or at parDestino's base name when
    ''' that is given. The copy can carry an optional background image placed at the given pixel
    ''' position and size. Returns the .HTM path, or "" if the user cancelled or an error occurred.
    ''' </summary>
    Public Function supConverteFormatoRELparaHTML(Optional ByVal parImagem As String = "", Optional ByVal parTop As Short = 0, Optional ByVal parLeft As Short = 0, Optional ByVal parHeight As Short = 0, Optional ByVal parWidth As Short = 0, Optional ByVal parDestino As String = "") As String

        Dim strArquivoDestino As String = ""
        Dim intArquivoOrigem As Short
        Dim intArquivoDestino As Short
        Dim strLinha As String = ""
        Dim intPos As Short
        Dim blnNegrito As Short
        Dim strLinhaSub As String = ""

        Try
            supConverteFormatoRELparaHTML = ""


            ' The extension is swapped by keeping everything up to and including the last dot, for
            ' example "C:\rel\vendas.REL" becomes "C:\rel\vendas.HTM". With no dot, InStrRev gives
            ' 0 and the result is just "HTM".
            If parDestino = "" Then
                strArquivoDestino = Left(glbNomeArquivoDisco, InStrRev(glbNomeArquivoDisco, ".")) & "HTM"
            Else
                strArquivoDestino = Left(parDestino, InStrRev(parDestino, ".")) & "HTM"
            End If

            intArquivoOrigem = FreeFile6(0)
            Call FileOpen6(intArquivoOrigem, glbNomeArquivoDisco, OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)

            intArquivoDestino = FreeFile6(0)
            Call FileOpen6(intArquivoDestino, strArquivoDestino, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)

            Call FilePrintLine6(intArquivoDestino, "<HTML>")
            Call FilePrintLine6(intArquivoDestino, "<HEAD>")
            ' The report title is passed through supConverteCaracteresEspeciais so that characters
            ' with HTML meaning do not break the page.
            Call FilePrintLine6(intArquivoDestino, "<TITLE>" & supConverteCaracteresEspeciais(glfParametrosRelatorio.nmRelatorio) & "</TITLE>")
            Call FilePrintLine6(intArquivoDestino, "</HEAD>")
            Call FilePrintLine6(intArquivoDestino, "")

            If parImagem <> "" Then
                Call FilePrintLine6(intArquivoDestino, "<BODY TOPMARGIN=0 LEFTMARGIN=0 MARGINWIDTH=0 MARGINHEIGHT=0 onLoad=textWidth()>")
                Call FilePrintLine6(intArquivoDestino, "<script language=""JavaScript""> <!--")
                Call FilePrintLine6(intArquivoDestino, "document.write('<img src=""file:///" & Replace(parImagem, "\", "/") & """ width=' + " & parWidth & " + ' height=' + " & parHeight & " + ' style=""position:absolute; left: " & parLeft & "px; top: " & parTop & "px; visibility: visible; z-index: 1"">');")
                Call FilePrintLine6(intArquivoDestino, "-->")
                Call FilePrintLine6(intArquivoDestino, "</script>")
                Call FilePrintLine6(intArquivoDestino, "<div id=myID style=""position:absolute; left: 0px; top: 0px; visibility: visible; z-index: 1"">")
            Else
                Call FilePrintLine6(intArquivoDestino, "<BODY BGCOLOR=""FFFFFF"">")
            End If
            Call FilePrintLine6(intArquivoDestino, "<TABLE WIDTH=250%>")
            Call FilePrintLine6(intArquivoDestino, "<TR><TD>")
            ' PRE keeps the report's fixed-width column layout, because the text lines are written
            ' as-is apart from character conversion.
            Call FilePrintLine6(intArquivoDestino, "<PRE>")
            blnNegrito = 0

            ' DoEvents6 runs once per line so the interface can set glbRelatorioCancelado during a
            ' long conversion. The check right after it then stops the loop.
            Do
                DoEvents6()

                If glbRelatorioCancelado = True Then Exit Do

                strLinha = zzzLineInput(intArquivoOrigem)

                ' Control lines are never printed. Only the markers tested below have an effect,
                ' and any other Chr(14) line is silently dropped.
                If Left(strLinha, 1) = Chr(14) Then
                    If Left(strLinha, 4) = Chr(14) & "<N>" Then
                        ' The bold flag is cleared again after the next ordinary line is written,
                        ' so one <N> marker bolds exactly one line.
                        blnNegrito = -1
                    End If
                    If Left(strLinha, 2) = Chr(14) & Chr(12) Then
                        Call FilePrintLine6(intArquivoDestino, "<HR SIZE=2>")
                    End If
                    ' The overlay text sits on the line after the marker line. It is read here and
                    ' held in strLinhaSub until the next ordinary line arrives.
                    If Left(strLinha, 5) = Chr(14) & VOLTA_INICIO_LINHA Then
                        strLinha = zzzLineInput(intArquivoOrigem)
                        strLinhaSub = strLinha
                    End If
                Else
                    If blnNegrito Then Call FilePrint6(intArquivoDestino, "<B>")

                    ' Overprint merge: both strings are padded with spaces to the same length,
                    ' then each non-space character of the held line replaces the character at
                    ' that position. For example, held "  X" and line "ab" give "ab " and then
                    ' "abX". The held line is cleared so it affects only one line.
                    If strLinhaSub <> "" Then
                        If Len6(strLinha) > Len6(strLinhaSub) Then
                            strLinhaSub = strLinhaSub & Space(Len6(strLinha) - Len6(strLinhaSub))
                        ElseIf Len6(strLinha) < Len6(strLinhaSub) Then
                            strLinha = strLinha & Space(Len6(strLinhaSub) - Len6(strLinha))
                        End If

                        For intPos = 1 To Len6(strLinha)
                            If Mid(strLinhaSub, intPos, 1) <> " " Then
                                Mid(strLinha, intPos, 1) = Mid(strLinhaSub, intPos, 1)
                            End If
                        Next
                        strLinhaSub = ""
                    End If

                    Call FilePrint6(intArquivoDestino, supConverteCaracteresEspeciais(strLinha))

                    If blnNegrito Then
                        Call FilePrint6(intArquivoDestino, "</B>")
                        blnNegrito = 0
                    End If

                    Call FilePrintLine6(intArquivoDestino, "")
                End If

            Loop While Not EOF6(intArquivoOrigem)

            Call FilePrintLine6(intArquivoDestino, "</PRE>")
            Call FilePrintLine6(intArquivoDestino, "</TR></TD>")
            Call FilePrintLine6(intArquivoDestino, "</TABLE>")
            Call FilePrintLine6(intArquivoDestino, "</DIV>")

            Call FilePrintLine6(intArquivoDestino, "</BODY>")
            Call FilePrintLine6(intArquivoDestino, "</HTML>")

            Call FileClose6(intArquivoDestino)
            Call FileClose6(intArquivoOrigem)

            ' On cancel, the partial HTML file is deleted and the function keeps its initial ""
            ' result. Both files are closed first, because the deletion needs the destination
            ' released.
            If glbRelatorioCancelado = True Then
                Call supExcluiArquivo(strArquivoDestino)
            Else
                supConverteFormatoRELparaHTML = strArquivoDestino
            End If

        Catch ex As Exception
            ' On error, supTrataErro decides whether to break into the debugger. The handles are
            ' closed only if they were allocated, and the result stays "".
            If supTrataErro(Err, "") Then Stop
            If intArquivoDestino <> 0 Then Call FileClose6(intArquivoDestino)
            If intArquivoOrigem <> 0 Then Call FileClose6(intArquivoOrigem)
        End Try
    End Function

    ''' <summary>
    ''' Builds a PCL file next to the report file, using the same base name with a .PCL extension,
    ''' for printing on the default printer. Returns "" if there is no default printer or the header
    ''' query fails.
    ''' </summary>
    Public Function supConverteFormatoRELparaPCL() As String

        Dim strArquivoDestino As String = ""
        Dim strImpressoraPadrao As String = ""
        Dim intArquivoOrigem As Short
        Dim intArquivoDestino As Short
        Dim intArquivoPCL As Short
        Dim strFonte As String
        Dim strCaracter As New VBLibrary.VB6FixedString(1)
        Dim rdocmd As New clsContainer
        Dim strArquivo As String = ""
        Dim lngLoop As Integer
        Dim strLinha As String = ""
        Dim blnNegrito As Short
        Dim intPos As Integer
        Dim strLinhaSub As String = ""
        Dim intTipoDeOrientacao As Short
        Dim intTransmissao As Short
        Dim strOrientacaoPapel As String = ""
        Dim strComandoPCL As String = ""
        Dim strESC As New VBLibrary.VB6FixedString(1)
        Dim blnFonteLinha As Short
        Dim strTamanhoDaFonteNaOrientacaoLandscape As String = ""
        Dim strTamanhoFonte As String = ""
        Dim strEspacamentoLinha As String = ""

        Try
            supConverteFormatoRELparaPCL = ""

            strESC.Value = Chr(27)
            blnFonteLinha = -1

            ' The default printer's name is needed later to read its orientation and paper
            ' attributes. Without it the function returns before opening any file.
            If supNomeImpressoraPadrao(strImpressoraPadrao) = False Then Exit Function


            strArquivoDestino = Left(glbNomeArquivoDisco, InStrRev(glbNomeArquivoDisco, ".")) & "PCL"

            intArquivoOrigem = FreeFile6(0)
            Call FileOpen6(intArquivoOrigem, glbNomeArquivoDisco, OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)

            intArquivoDestino = FreeFile6(0)
            Call FileOpen6(intArquivoDestino, strArquivoDestino, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)

            ' glfSequenciaPCL is treated as a run of 4-character codes and turned into an SQL
            ' filter. A Chr(0) sentinel and the clause text are appended, then the first four
            ' characters are moved to the end with a comma until the sentinel reaches the front.
            ' Finally the sentinel and the trailing comma are cut off and ")" is added. For
            ' example, "00010002" becomes " AND nrSequencia IN (0001,0002)". The loop depends on
            ' the length being a multiple of four.
            If glfSequenciaPCL <> "" Then
                glfSequenciaPCL = glfSequenciaPCL & vbNullChar & " AND nrSequencia IN ("
                Do
                    glfSequenciaPCL = glfSequenciaPCL & Left(glfSequenciaPCL, 4) & ","
                    glfSequenciaPCL = Mid(glfSequenciaPCL, 5)
                Loop While Left(glfSequenciaPCL, 1) <> vbNullChar
                glfSequenciaPCL = Mid(glfSequenciaPCL, 2, Len6(glfSequenciaPCL) - 2) & ")"
            End If

            ' The query fills rdocmd with the report's header file paths, optionally limited to
            ' the sequences above. If the query fails, both open files are closed and the function
            ' returns "".
            If xxxConsulta_ParametrosRelatorioPCL_dsArquivo(glfParametrosRelatorio.cdRelatorio, glfSequenciaPCL, rdocmd) = False Then
                supConverteFormatoRELparaPCL = ""
                Call FileClose6(intArquivoDestino)
                Call FileClose6(intArquivoOrigem)
                Exit Function
            End If

            ' Each listed file is copied into the output before any page setup. A missing file is
            ' reported to the user and skipped rather than ending the conversion.
            Do While Not rdocmd.EOF


                strArquivo = rdocmd.Fields("dsArquivo").TrimString

                If strArquivo <> "" Then
                    If supArquivoExiste(strArquivo) = False Then
                        Call supSMsgBox("O arquivo " & strArquivo & " não foi encontrado na localização especificada na definição de relatórios. Verifique.", vbExclamation)
                    Else
                        intArquivoPCL = FreeFile6(0)
                        Call FileOpen6(intArquivoPCL, strArquivo, OpenMode.Binary, OpenAccess.Read, OpenShare.Default, -1)

                        ' The copy runs one byte at a time through a one-character fixed string.
                        ' The loop count is LOF6, the file length in bytes.
                        For lngLoop = 1 To LOF6(intArquivoPCL)
                            Call FileGet6(intArquivoPCL, strCaracter, -1L, False, False)
                            Call FilePrint6(intArquivoDestino, strCaracter.Value)
                        Next

                        Call FileClose6(intArquivoPCL)
                    End If
                End If

                Call rdocmd.MoveNext()
            Loop


            ' ESC E resets the printer after the copied headers, so the page setup below starts
            ' from defaults.
            Call FilePrint6(intArquivoDestino, strESC.Value & "E")


            ' Printer attribute 1 picks the orientation: a value of 1 gives portrait (&l0O) and
            ' anything else gives landscape (&l1O). If the attribute cannot be read, portrait is
            ' used. The chosen command is saved so it can be sent again after each page break.
            If supLeUnicoAtributoImpressora(strImpressoraPadrao, 1, intTipoDeOrientacao) = False Then
                strOrientacaoPapel = "&l0O"
                Call FilePrint6(intArquivoDestino, strESC.Value & "&l0O")
            Else
                If intTipoDeOrientacao = 1 Then
                    strOrientacaoPapel = "&l0O"
                Else
                    strOrientacaoPapel = "&l1O"
                End If
                Call FilePrint6(intArquivoDestino, strESC.Value & strOrientacaoPapel)
            End If


            ' Printer attribute 2 is mapped to a PCL page-size command (&l#A), with &l2A used when
            ' the attribute cannot be read. The chosen string is kept to be sent again after each
            ' form feed.
            If supLeUnicoAtributoImpressora(strImpressoraPadrao, 2, intTransmissao) = False Then
                strTamanhoDaFonteNaOrientacaoLandscape = "&l2A"
                Call FilePrint6(intArquivoDestino, strESC.Value & "&l2A")
            Else
                Select Case intTransmissao
                    Case 1
                        strTamanhoDaFonteNaOrientacaoLandscape = "&l2A"
                    Case 2
                        strTamanhoDaFonteNaOrientacaoLandscape = "&l2A"
                    Case 4
                        strTamanhoDaFonteNaOrientacaoLandscape = "&l6A"
                    Case 5
                        strTamanhoDaFonteNaOrientacaoLandscape = "&l3A"
                    Case 7
                        strTamanhoDaFonteNaOrientacaoLandscape = "&l1A"
                    Case 8
                        strTamanhoDaFonteNaOrientacaoLandscape = "&l27A"
                    Case 9
                        strTamanhoDaFonteNaOrientacaoLandscape = "&l26A"
                    Case 11
                        strTamanhoDaFonteNaOrientacaoLandscape = "&l25A"
                    Case 27
                        strTamanhoDaFonteNaOrientacaoLandscape = "&l90A"
                    Case 37
                        strTamanhoDaFonteNaOrientacaoLandscape = "&l80A"
                    Case 256
                        strTamanhoDaFonteNaOrientacaoLandscape = "&l0A"
                End Select
                Call FilePrint6(intArquivoDestino, strESC.Value & strTamanhoDaFonteNaOrientacaoLandscape)
            End If

            ' Fixed page settings (margins, perforation skip and symbol set). These same four
            ' commands are repeated after every reset in the page-break branch.
            Call FilePrint6(intArquivoDestino, strESC.Value & "&l1.2E")
            Call FilePrint6(intArquivoDestino, strESC.Value & "&a1.2L")
            Call FilePrint6(intArquivoDestino, strESC.Value & "&l0L")
            Call FilePrint6(intArquivoDestino, strESC.Value & "(0N")

            blnNegrito = 0

            Do
                strLinha = zzzLineInput(intArquivoOrigem)

                If Left(strLinha, 1) = Chr(14) Then
                    ' Line-spacing markers send a lines-per-inch command and remember it for later
                    ' page breaks. They also clear blnFonteLinha, which stops later font commands
                    ' from adding their own &l#C vertical motion index.
                    Select Case Left(strLinha, 6)
                        Case Chr(14) & "<1/4>"
                            Call FilePrint6(intArquivoDestino, strESC.Value & "&l4D")
                            strEspacamentoLinha = strESC.Value & "&l4D"
                            blnFonteLinha = 0
                        Case Chr(14) & "<1/6>"
                            Call FilePrint6(intArquivoDestino, strESC.Value & "&l6D")
                            strEspacamentoLinha = strESC.Value & "&l6D"
                            blnFonteLinha = 0
                        Case Chr(14) & "<1/8>"
                            Call FilePrint6(intArquivoDestino, strESC.Value & "&l8D")
                            strEspacamentoLinha = strESC.Value & "&l8D"
                            blnFonteLinha = 0
                    End Select

                    ' A double Chr(14) line carries a font name and a size in angle brackets. The
                    ' first "<...>" pair gives the font and the second gives the size.
                    If Left(strLinha, 2) = Chr(14) & Chr(14) Then
                        strLinha = Mid(strLinha, InStr(strLinha, "<") + 1)
                        strFonte = UCase(Left(strLinha, InStr(strLinha, ">") - 1))

                        strLinha = Mid(strLinha, InStr(strLinha, "<") + 1)
                        strTamanhoFonte = Left(strLinha, InStr(strLinha, ">") - 1)

                        ' The named Roman fonts force a fixed size. Any other font uses the given
                        ' size, normalised through CShort so "08" becomes "8", or "10" when the
                        ' size is not numeric.
                        Select Case strFonte
                            Case UCase(FONTE_ROMAN_10CPI)
                                strTamanhoFonte = "12"
                            Case UCase(FONTE_ROMAN_12CPI)
                                strTamanhoFonte = "10"
                            Case UCase(FONTE_ROMAN_17CPI)
                                strTamanhoFonte = "7"
                            Case UCase(FONTE_ROMAN_20CPI)
                                strTamanhoFonte = "6"
                            Case Else
                                If IsNumeric6(strTamanhoFonte) Then
                                    strTamanhoFonte = CStr(CShort(strTamanhoFonte))
                                Else
                                    strTamanhoFonte = "10"
                                End If
                        End Select

                        ' The size selects a pitch (s#H) and height (s#V) command pair. Any size
                        ' outside 6–11 falls to the last case. strComandoPCL is kept and sent
                        ' again before every ordinary text line, so the font survives resets and
                        ' embedded PCL.
                        Select Case strTamanhoFonte
                            Case "6"
                                strComandoPCL = strESC.Value & "(s20H" & strESC.Value & "(s6.95V" & If(blnFonteLinha <> 0, strESC.Value & "&l4.6C", "")
                                Call FilePrint6(intArquivoDestino, strComandoPCL)
                            Case "7"
                                strComandoPCL = strESC.Value & "(s17.56H" & strESC.Value & "(s7.75V" & If(blnFonteLinha <> 0, strESC.Value & "&l5.2C", "")
                                Call FilePrint6(intArquivoDestino, strComandoPCL)
                            Case "8"
                                strComandoPCL = strESC.Value & "(s15H" & strESC.Value & "(s8.65V" & If(blnFonteLinha <> 0, strESC.Value & "&l5.7C", "")
                                Call FilePrint6(intArquivoDestino, strComandoPCL)
                            Case "9"
                                strComandoPCL = strESC.Value & "(s13.58H" & strESC.Value & "(s9.35V" & If(blnFonteLinha <> 0, strESC.Value & "&l6.3C", "")
                                Call FilePrint6(intArquivoDestino, strComandoPCL)
                            Case "10"
                                strComandoPCL = strESC.Value & "(s12H" & strESC.Value & "(s10.55V" & If(blnFonteLinha <> 0, strESC.Value & "&l7C", "")
                                Call FilePrint6(intArquivoDestino, strComandoPCL)
                            Case "11"
                                strComandoPCL = strESC.Value & "(s11.07H" & strESC.Value & "(s11.3V" & If(blnFonteLinha <> 0, strESC.Value & "&l7.5C", "")
                                Call FilePrint6(intArquivoDestino, strComandoPCL)
                            Case Else
                                strComandoPCL = strESC.Value & "(s10H" & strESC.Value & "(s12.7V" & If(blnFonteLinha <> 0, strESC.Value & "&l8.6C", "")
                                Call FilePrint6(intArquivoDestino, strComandoPCL)
                        End Select

                    End If

                    ' An embedded PCL line takes its raw commands either from the rest of the line
                    ' or, when the rest is VOLTA_INICIO_LINHA, from the next line. In the second
                    ' case a following font line is skipped. The literal text <ESC> becomes the
                    ' escape character, and afterwards the symbol set, typeface, spacing and
                    ' current font are restored.
                    If Left(strLinha, 6) = Chr(14) & "<PCL>" Then
                        If Mid(strLinha, 7) = VOLTA_INICIO_LINHA Then
                            strLinha = zzzLineInput(intArquivoOrigem)
                            If Left(strLinha, 2) = Chr(14) & Chr(14) Then
                                strLinha = zzzLineInput(intArquivoOrigem)
                            End If
                        Else
                            strLinha = Mid(strLinha, 7)
                        End If
                        strLinha = Replace(strLinha, "<ESC>", strESC.Value)
                        Call FilePrint6(intArquivoDestino, strLinha)
                        Call FilePrint6(intArquivoDestino, strESC.Value & "(0N" & strESC.Value & "(s3T" & strESC.Value & "(s0P" & strComandoPCL)
                    End If

                    If Left(strLinha, 4) = Chr(14) & "<N>" Then
                        blnNegrito = -1
                    End If

                    ' A page break sends two resets, then replays orientation, page size, margins,
                    ' symbol set and the last line spacing, because a reset drops all of them.
                    If Left(strLinha, 2) = Chr(14) & Chr(12) Then
                        Call FilePrint6(intArquivoDestino, strESC.Value & "E")
                        Call FilePrint6(intArquivoDestino, strESC.Value & "E")
                        Call FilePrint6(intArquivoDestino, strESC.Value & strOrientacaoPapel)
                        Call FilePrint6(intArquivoDestino, strESC.Value & strTamanhoDaFonteNaOrientacaoLandscape)
                        Call FilePrint6(intArquivoDestino, strESC.Value & "&l1.2E")
                        Call FilePrint6(intArquivoDestino, strESC.Value & "&a1.2L")
                        Call FilePrint6(intArquivoDestino, strESC.Value & "&l0L")
                        Call FilePrint6(intArquivoDestino, strESC.Value & "(0N")
                        Call FilePrint6(intArquivoDestino, strEspacamentoLinha)
                    End If

                    If Left(strLinha, 5) = Chr(14) & VOLTA_INICIO_LINHA Then
                        strLinha = zzzLineInput(intArquivoOrigem)
                        strLinhaSub = strLinha
                    End If
                Else
                    ' Bold is switched on with s4B before the text and back off with s0B after it,
                    ' again for this single line only.
                    If blnNegrito Then Call FilePrint6(intArquivoDestino, strESC.Value & "(s4B")

                    ' The overprint merge works as in the HTML converter: the held line's
                    ' non-space characters replace the characters at the same positions in this
                    ' line.
                    If strLinhaSub <> "" Then
                        If Len6(strLinha) > Len6(strLinhaSub) Then
                            strLinhaSub = strLinhaSub & Space(Len6(strLinha) - Len6(strLinhaSub))
                        ElseIf Len6(strLinha) < Len6(strLinhaSub) Then
                            strLinha = strLinha & Space(Len6(strLinhaSub) - Len6(strLinha))
                        End If

                        For intPos = 1 To Len6(strLinha)
                            If Mid(strLinhaSub, intPos, 1) <> " " Then
                                Mid(strLinha, intPos, 1) = Mid(strLinhaSub, intPos, 1)
                            End If
                        Next
                        strLinhaSub = ""
                    End If

                    ' The current font command is sent before each line. Before any font marker it
                    ' is empty and nothing extra is written.
                    Call FilePrint6(intArquivoDestino, strComandoPCL)

                    Call FilePrint6(intArquivoDestino, strLinha)

                    If blnNegrito Then
                        Call FilePrint6(intArquivoDestino, strESC.Value & "(s0B")
                        blnNegrito = 0
                    End If

                    Call FilePrintLine6(intArquivoDestino, "")
                End If

            Loop While Not EOF6(intArquivoOrigem)

            ' A final paper-handling command closes the job after the last line, and the .PCL path
            ' is then returned.
            Call FilePrint6(intArquivoDestino, strESC.Value & "&l0H")

            Call FileClose6(intArquivoDestino)
            Call FileClose6(intArquivoOrigem)


            supConverteFormatoRELparaPCL = strArquivoDestino

        Catch ex As Exception
            ' If an error occurs, every file handle that was allocated is closed, including a
            ' header file that may be half copied, and the result stays "".
            If supTrataErro(Err, "") Then Stop
            If intArquivoPCL <> 0 Then Call FileClose6(intArquivoPCL)
            If intArquivoDestino <> 0 Then Call FileClose6(intArquivoDestino)
            If intArquivoOrigem <> 0 Then Call FileClose6(intArquivoOrigem)
        End Try

    End Function

End Module
