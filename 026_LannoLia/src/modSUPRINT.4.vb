' Converts a plain-text report whose control lines begin with Chr(14) into an OpenOffice Writer
' document saved as .SXW, driving OpenOffice through late-bound UNO calls. The report is read line
' by line. Control lines adjust the text cursor (line spacing, paper size, font, bold, page
' breaks, overlay lines, skipped header/footer blocks), and ordinary lines are inserted as
' paragraphs. Embedded images arrive as hex-encoded byte blocks, are decoded into temporary files
' and are collected in an array. A second pass stores, reopens and fills the document with those
' images, and the global glbRelatorioCancelado flag is polled throughout so a cancel deletes the
' output.
Imports VBLibrary.VB6FileMethods
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6VariantMethods

Partial Public Module modSUPRINT

    ''' <summary>
    ''' Returns the full path of the written .SXW file, or an empty string when OpenOffice cannot be
    ''' loaded, the run is cancelled or an exception is handled.
    ''' </summary>
    Public Function supConverteFormatoRELparaSXW(parNomeArquivoREL As String,
                                                 Optional parNomeArquivoSXW As String = "",
                                                 Optional parIntervaloPaginas As String = "",
                                                 Optional parImprimeCabecalhoRodape As Boolean = False,
                                                 Optional parImprimeLinhasEmBranco As Boolean = False,
                                                 Optional parProgresso As VBLibrary.VB6Label = Nothing) As String
        Dim intHandleSaida As Short
        Dim lngAltura As Integer
        Dim lngComprimento As Integer
        ' True while inside a BYTESIMAGEM block, so that following non-control lines are treated
        ' as hex image data rather than report text.
        Dim bolCriaHINT As Boolean
        ' File number of the temporary image file being written; zero means no image file is open,
        ' and cleanup relies on that.
        Dim byHandleImagem As Short
        Dim bolAchouImagem As Boolean
        ' Set by an <N> line and cleared after the next text line, so bold applies to exactly one
        ' printed line.
        Dim bolNegrito As Short
        Dim openOffice As typOpenOffice
        Dim iSXW As Object = Nothing
        Dim strLinha As String = ""
        Dim iREL As Short
        Dim strCPI As String = ""
        Dim strFonte As String = ""
        Dim rangeObject As Object = Nothing
        Dim iTMP As Short
        Dim cursorText As Object = Nothing
        ' Image records; completed entries are 0..UBound-1 and the last slot is always the one
        ' currently being filled.
        Dim tyfImagem() As tyfImagem
        Dim strCaminhoImagem As String = ""
        Dim strArquivoImagem As String = ""
        Dim strArquivoREL As String = ""
        Dim lngPagina As Integer
        Dim desenhoText As Object = Nothing
        Dim viewCursor As Object = Nothing
        Dim obj1 As Object = Nothing
        Dim obj2 As Object = Nothing
        ' Load/store properties reused by every loadComponentFromURL and storeAsURL call; Hidden
        ' keeps the document window invisible and Overwrite replaces an existing file.
        Dim avalProps(3) As Object
        Dim strImagemAux As String = ""
        Dim strCaracter As String = ""
        ' Lets the Catch block know whether supDescarregaOpenOffice must still be called.
        Dim bolOfficeCarregado As Boolean

        Try
            supConverteFormatoRELparaSXW = ""

            If parNomeArquivoSXW = "" Then
                ' Keeps everything up to and including the last dot and appends SXW, e.g.
                ' "C:\rel\vendas.rel" becomes "C:\rel\vendas.SXW".
                strArquivoREL = Left(parNomeArquivoREL, InStrRev(parNomeArquivoREL, ".")) & "SXW"
            Else
                ' Appends the extension only when the name does not already end in .SXW, compared
                ' case-insensitively.
                strArquivoREL = If(UCase(Right(parNomeArquivoSXW, 4)) <> ".SXW", parNomeArquivoSXW & ".SXW", parNomeArquivoSXW)
            End If

            intHandleSaida = FreeFile6(0)
            FileOpen6(intHandleSaida, parNomeArquivoREL, OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)

            ' On failure the input file is closed here because the Try block is left through fim
            ' with the empty result already set.
            If supCarregaOpenOffice(openOffice) = False Then
                FileClose6(intHandleSaida)
                GoTo fim
            End If
            bolOfficeCarregado = True

            avalProps(0) = supCriaPropriedadeOpenOffice(openOffice, "ReadOnly", False)
            avalProps(1) = supCriaPropriedadeOpenOffice(openOffice, "Preview", False)
            avalProps(2) = supCriaPropriedadeOpenOffice(openOffice, "Overwrite", True)
            avalProps(3) = supCriaPropriedadeOpenOffice(openOffice, "Hidden", True)

            ' Creates a new empty Writer document and immediately saves it, so the later
            ' parameterless store calls have a target URL.
            iSXW = openOffice.Desktop.loadComponentFromURL("private:factory/swriter", "_blank", 0, avalProps)
            CallByName(iSXW, "storeAsURL", CallType.Method, Replace("file:///" & strArquivoREL, "\", "/"), avalProps)

            obj1 = iSXW.StyleFamilies.getByName("PageStyles")
            ' The default page style is named "Padrão" in a Portuguese installation and "Standard"
            ' otherwise.
            If obj1.hasByName("Padrão") Then
                obj2 = obj1.getByName("Padrão")
            Else
                obj2 = obj1.getByName("Standard")
            End If
            ' Portrait with zero margins, so the report's fixed character layout uses the whole
            ' page.
            obj2.IsLandscape = False
            obj2.LeftMargin = 0
            obj2.RightMargin = 0
            obj2.TopMargin = 0
            obj2.BottomMargin = 0
            obj2 = Nothing
            obj1 = Nothing

            cursorText = iSXW.GetText
            rangeObject = cursorText.createTextCursor

            ' Counts pages only for the progress label; images use the page numbers given in their
            ' own block headers.
            lngPagina = 1
            ' Starts with one empty slot, which the first image block fills.
            ReDim tyfImagem(0)
            Do
                ' Gives pending events a chance to run so the cancel flag can change while the
                ' loop runs.
                DoEvents6()
                If glbRelatorioCancelado Then Exit Do

                strLinha = zzzLineInput(intHandleSaida)
                If parImprimeLinhasEmBranco = False Then
                    ' Skips consecutive blank lines; if the file ends while skipping, the empty
                    ' line still flows on and is printed.
                    Do While strLinha = "" AndAlso Not EOF6(intHandleSaida)
                        strLinha = zzzLineInput(intHandleSaida)
                        If glbRelatorioCancelado = True Then Exit Do
                    Loop
                    If glbRelatorioCancelado = True Then
                        Exit Do
                    End If
                End If
                ' Lines starting with Chr(14) are commands and are never printed themselves.
                If Left(strLinha, 1) = Chr(14) Then
                    Select Case Left(strLinha, 6)
                        ' Mode 3 sets a fixed line height in 1/100 mm: 1/4 inch is 25.4 / 4 = 6.35
                        ' mm = 635, 1/6 inch is 423.3 and 1/8 inch is 317.5.
                        Case Chr(14) & "<1/4>"
                            desenhoText = rangeObject.ParaLineSpacing
                            desenhoText.Mode = 3
                            desenhoText.Height = 635
                            rangeObject.ParaLineSpacing = desenhoText
                            desenhoText = Nothing
                        Case Chr(14) & "<1/6>"
                            desenhoText = rangeObject.ParaLineSpacing
                            desenhoText.Mode = 3
                            desenhoText.Height = 423.3
                            rangeObject.ParaLineSpacing = desenhoText
                            desenhoText = Nothing
                        Case Chr(14) & "<1/8>"
                            desenhoText = rangeObject.ParaLineSpacing
                            desenhoText.Mode = 3
                            desenhoText.Height = 317.5
                            rangeObject.ParaLineSpacing = desenhoText
                            desenhoText = Nothing
                    End Select

                    If supInStr(strLinha, Chr(14) & "<ALTURA DO PAPEL>") Then
                        ' The number after the last ">" is scaled by 1000 into page units of 1/100
                        ' mm, e.g. 29.7 becomes 29700, i.e. 297 mm.
                        lngAltura = CSng(Mid(strLinha, InStrRev(strLinha, ">") + 1)) * 1000
                    End If
                    If supInStr(strLinha, Chr(14) & "<COMPRIMENTO DO PAPEL>") Then
                        lngComprimento = CSng(Mid(strLinha, InStrRev(strLinha, ">") + 1)) * 1000
                    End If
                    ' Both sizes persist across lines, so once both are known the page size is
                    ' reapplied on every later control line.
                    If lngAltura > 0 And lngComprimento > 0 Then
                        obj1 = iSXW.StyleFamilies.getByName("PageStyles")
                        If obj1.hasByName("Padrão") Then
                            obj2 = obj1.getByName("Padrão")
                        Else
                            obj2 = obj1.getByName("Standard")
                        End If
                        obj2.Height = lngAltura
                        obj2.Width = lngComprimento
                        obj2 = Nothing
                        obj1 = Nothing
                    End If

                    ' Font line format is Chr(14)Chr(14)<FONT><SIZE>; the first bracket gives the
                    ' name and the second the size, e.g. "<COURIER NEW><11.6>" gives font "COURIER
                    ' NEW" and size "11.6".
                    If Left(strLinha, 2) = Chr(14) & Chr(14) Then
                        strLinha = Mid(strLinha, InStr(strLinha, "<") + 1)
                        'Pega a fonte utilizada
                        strFonte = UCase(Left(strLinha, InStr(strLinha, ">") - 1))
                        strLinha = Mid(strLinha, InStr(strLinha, "<") + 1)
                        'Pega o tamanho da fonte utilizadao
                        strCPI = Left(strLinha, InStr(strLinha, ">") - 1)

                        ' The named Roman fonts map characters-per-inch to a point size (10 cpi to
                        ' 12 pt, 20 cpi to 6 pt). Any other font takes the given size rounded to a
                        ' whole number, so "11.6" becomes "12", or 10 when it is not numeric.
                        Select Case strFonte
                            Case UCase(FONTE_ROMAN_10CPI) : strCPI = "12"
                            Case UCase(FONTE_ROMAN_12CPI) : strCPI = "10"
                            Case UCase(FONTE_ROMAN_17CPI) : strCPI = "7"
                            Case UCase(FONTE_ROMAN_20CPI) : strCPI = "6"
                            Case Else
                                If IsNumeric6(strCPI) Then
                                    strCPI = Trim(Str6(CShort(strCPI)))
                                Else
                                    strCPI = "10"
                                End If
                        End Select

                        'Fonte utilizada
                        rangeObject.CharFontName = strFonte
                        'Tamanho da fonte utilizada
                        rangeObject.CharHeight = strCPI
                    End If

                    If Left(strLinha, 4) = Chr(14) & "<N>" Then
                        bolNegrito = True
                    End If
                    ' A page-break command sets PAGE_BEFORE on the cursor, so the next inserted
                    ' paragraph starts on a new page.
                    If Left(strLinha, 2) = Chr(14) & Chr(12) Then
                        lngPagina = lngPagina + 1
                        If parProgresso IsNot Nothing Then parProgresso.Caption = "Página " & lngPagina
                        rangeObject.BreakType = 4 'PAGE_BEFORE
                    End If

                    ' <CR> makes the following line an overlay: it is read now and merged into the
                    ' next printed text line.
                    If Left(strLinha, 5) = Chr(14) & "<CR>" Then
                        strLinha = zzzLineInput(intHandleSaida)
                        strImagemAux = strLinha
                    End If

                    ' When headers and footers are not wanted, every line from <I> up to <F> is
                    ' discarded, but font commands inside the block are still applied so later
                    ' text keeps the right font.
                    If parImprimeCabecalhoRodape = False Then
                        If UCase(Left(strLinha, 4)) = Chr(14) & "<I>" AndAlso Not EOF6(intHandleSaida) Then
                            ' The loop also stops at end of file; afterwards strLinha holds the
                            ' <F> line, which matches none of the checks below.
                            Do While UCase(Left(strLinha, 4)) <> Chr(14) & "<F>"
                                If EOF6(intHandleSaida) Then Exit Do
                                If Left(strLinha, 2) = Chr(14) & Chr(14) Then
                                    strLinha = Mid(strLinha, InStr(strLinha, "<") + 1)
                                    'Pega a fonte utilizada
                                    strFonte = UCase(Left(strLinha, InStr(strLinha, ">") - 1))
                                    strLinha = Mid(strLinha, InStr(strLinha, "<") + 1)
                                    'Pega o tamanho da fonte utilizadao
                                    strCPI = Left(strLinha, InStr(strLinha, ">") - 1)

                                    Select Case strFonte
                                        Case UCase(FONTE_ROMAN_10CPI) : strCPI = "12"
                                        Case UCase(FONTE_ROMAN_12CPI) : strCPI = "10"
                                        Case UCase(FONTE_ROMAN_17CPI) : strCPI = "7"
                                        Case UCase(FONTE_ROMAN_20CPI) : strCPI = "6"
                                        Case Else
                                            If IsNumeric6(strCPI) Then
                                                strCPI = Trim(Str6(CShort(strCPI)))
                                            Else
                                                strCPI = "10"
                                            End If
                                    End Select
                                    'Fonte utilizada
                                    rangeObject.CharFontName = strFonte
                                    'Tamanho da fonte utilizada
                                    rangeObject.CharHeight = strCPI
                                End If
                                strLinha = zzzLineInput(intHandleSaida)
                            Loop
                        End If
                    End If

                    ' Header format is <BYTESIMAGEM ID=name PAGINADEFINICAO=n>; for ID=LOGO
                    ' PAGINADEFINICAO=3 the ID is "LOGO" (RTrim removes the space before
                    ' PAGINADEFINICAO) and the page is 3.
                    If supInStr(strLinha, Chr(14) & "<BYTESIMAGEM") Then
                        strArquivoImagem = RTrim(Mid(strLinha, InStr(strLinha, "ID=") + Len6("ID="), InStr(strLinha, "PAGINADEFINICAO=") - (InStr(strLinha, "ID=") + Len6("ID="))))

                        ' The length passed to Mid overshoots and is clamped to the string end;
                        ' Replace then strips the closing ">", leaving only the page number.
                        iTMP = CShort(Replace(Mid(strLinha, InStr(strLinha, "PAGINADEFINICAO=") + Len6("PAGINADEFINICAO="), InStrRev(strLinha, ">") - Len6(Mid(strLinha, InStrRev(strLinha, ">")))), ">", ""))

                        ' An ID already decoded earlier reuses that temporary file: the current
                        ' slot gets the new page and the same path, and the block's hex lines are
                        ' ignored.
                        For iREL = 0 To UBound6(tyfImagem, 1)
                            If strArquivoImagem = tyfImagem(iREL).Id Then
                                bolAchouImagem = True
                                strCaminhoImagem = tyfImagem(iREL).Caminho
                                tyfImagem(UBound6(tyfImagem, 1)).Pagina = iTMP
                                tyfImagem(UBound6(tyfImagem, 1)).Id = strArquivoImagem
                                Exit For
                            End If
                        Next
                        ' Each subsequent non-control line until <\BYTESIMAGEM> is now treated as
                        ' hex data.
                        bolCriaHINT = True
                    ElseIf supInStr(strLinha, Chr(14) & "<\BYTESIMAGEM>") Then
                        ' Only a newly decoded image has an open file to close; the current slot
                        ' then records which file holds the bytes.
                        If bolAchouImagem = False Then FileClose6(byHandleImagem)
                        byHandleImagem = 0
                        bolCriaHINT = False
                        bolAchouImagem = False
                        tyfImagem(UBound6(tyfImagem, 1)).Caminho = strCaminhoImagem
                    End If

                    ' Coordinates and sizes are multiplied by 100 before being stored, e.g. 25
                    ' becomes 2500.
                    If supInStr(strLinha, Chr(14) & "<COORDENADAXIMAGEM>") Then
                        tyfImagem(UBound6(tyfImagem, 1)).PosicaoX = CInt(Mid(strLinha, InStr(strLinha, ">") + 1, Len6(strLinha))) * 100

                    ElseIf supInStr(strLinha, Chr(14) & "<COORDENADAYIMAGEM>") Then
                        tyfImagem(UBound6(tyfImagem, 1)).PosicaoY = CInt(Mid(strLinha, InStr(strLinha, ">") + 1, Len6(strLinha))) * 100

                    ElseIf supInStr(strLinha, Chr(14) & "<COMPRIMENTOIMAGEM>") Then
                        tyfImagem(UBound6(tyfImagem, 1)).Comprimento = CShort(Mid(strLinha, InStr(strLinha, ">") + 1, Len6(strLinha))) * 100

                    ElseIf supInStr(strLinha, Chr(14) & "<ALTURAIMAGEM>") Then
                        tyfImagem(UBound6(tyfImagem, 1)).Altura = CShort(Mid(strLinha, InStr(strLinha, ">") + 1, Len6(strLinha))) * 100
                        ' ALTURAIMAGEM must come last in each image record: growing the array here
                        ' closes the record and opens the next slot.
                        ReDim Preserve tyfImagem(UBound6(tyfImagem, 1) + 1)
                    End If
                Else
                    If bolCriaHINT Then
                        If bolAchouImagem = False Then
                            ' The first data line of a new ID creates a temporary file in the
                            ' output's folder; later lines of the same block find the ID already
                            ' set and only append.
                            If strArquivoImagem <> tyfImagem(UBound6(tyfImagem, 1)).Id Then
                                tyfImagem(UBound6(tyfImagem, 1)).Id = strArquivoImagem
                                tyfImagem(UBound6(tyfImagem, 1)).Pagina = iTMP
                                strCaminhoImagem = supGetTempFileName(Left(strArquivoREL, InStrRev(strArquivoREL, "\")), "img", 0)

                                byHandleImagem = FreeFile6(0)
                                FileOpen6(byHandleImagem, strCaminhoImagem, OpenMode.Binary, OpenAccess.Default, OpenShare.Default, -1)
                            End If
                            strCaracter = ""
                            ' Each pair of hex digits becomes one byte character, e.g. "FFD8"
                            ' gives Chr(255) and Chr(216), written in binary mode.
                            For iREL = 1 To Len6(strLinha) Step 2
                                strCaracter = strCaracter & Chr6(Val("&H" & Mid(strLinha, iREL, 2)))
                            Next
                            FilePut6(byHandleImagem, strCaracter, -1, Nothing)

                        End If
                    Else
                        ' Weight 150 is bold and 100 normal; the weight is reset right after
                        ' insertion so only this line is bold.
                        If bolNegrito Then rangeObject.CharWeight = 150
                        ' Both strings are padded with spaces to equal length, then every
                        ' non-space overlay character replaces the line's character: "AB  E" with
                        ' overlay "  CD" becomes "ABCDE".
                        If strImagemAux <> "" Then
                            If Len6(strLinha) > Len6(strImagemAux) Then
                                strImagemAux = strImagemAux & Space(Len6(strLinha) - Len6(strImagemAux))
                            ElseIf Len6(strLinha) < Len6(strImagemAux) Then
                                strLinha = strLinha & Space(Len6(strImagemAux) - Len6(strLinha))
                            End If
                            For iREL = 1 To Len6(strLinha)
                                If Mid(strImagemAux, iREL, 1) <> " " Then
                                    Mid(strLinha, iREL, 1) = Mid(strImagemAux, iREL, 1)
                                End If
                            Next
                            strImagemAux = ""
                        End If
                        ' The cursor advances past the inserted text, so lines are appended in
                        ' file order.
                        cursorText.insertString(rangeObject, strLinha, False)

                        If bolNegrito Then
                            rangeObject.CharWeight = 100
                            bolNegrito = 0
                        End If

                        'Apenas para inserir CR
                        cursorText.insertControlCharacter(rangeObject, 0, False)
                    End If
                End If
            Loop Until EOF6(intHandleSaida)
            ' A handle still open here means an image block had no closing marker; its partial
            ' file is closed and deleted.
            If byHandleImagem <> 0 Then
                FileClose6(byHandleImagem)
                byHandleImagem = 0
                supExcluiArquivo(strCaminhoImagem)
            End If
            FileClose6(intHandleSaida)
            intHandleSaida = 0

            cursorText = Nothing
            rangeObject = Nothing

            ' The text pass is saved and closed before images are placed, so the page numbers from
            ' the image headers refer to the finished pagination.
            CallByName(iSXW, "store", CallType.Method)
            CallByName(iSXW, "Dispose", CallType.Method)
            iSXW = Nothing

            If glbRelatorioCancelado = False Then
                ' UBound greater than zero means at least one image record was completed.
                If UBound6(tyfImagem, 1) > 0 Then
                    iSXW = openOffice.Desktop.loadComponentFromURL(Replace("file:///" & strArquivoREL, "\", "/"), "_blank", 0, avalProps)
                    cursorText = iSXW.GetText
                    viewCursor = iSXW.CurrentController.getViewCursor

                    'Coloca a imagem no texto
                    For iREL = 0 To UBound6(tyfImagem, 1) - 1
                        ' Each image is anchored at the end of its stated page via the view
                        ' cursor, then inserted at a text cursor created from that position.
                        viewCursor.jumpToPage(tyfImagem(iREL).Pagina)
                        viewCursor.jumpToEndOfPage()
                        rangeObject = cursorText.createTextCursorByRange(viewCursor.getStart)

                        cursorText.insertTextContent(rangeObject, supImagemOpenOffice(iSXW, tyfImagem(iREL).Caminho, tyfImagem(iREL).Altura, tyfImagem(iREL).Comprimento, tyfImagem(iREL).PosicaoX, tyfImagem(iREL).PosicaoY, False), True)

                        rangeObject = Nothing
                    Next
                    viewCursor = Nothing
                    cursorText = Nothing

                    CallByName(iSXW, "store", CallType.Method)
                    CallByName(iSXW, "Dispose", CallType.Method)
                    iSXW = Nothing
                End If
            End If

            avalProps(0) = Nothing
            avalProps(1) = Nothing
            avalProps(2) = Nothing

            ' Temporary image files are deleted only after the document has stored the images.
            supDescarregaOpenOffice(openOffice)
            bolOfficeCarregado = False

            For iREL = 0 To UBound6(tyfImagem, 1) - 1
                supExcluiArquivo(tyfImagem(iREL).Caminho)
            Next

            ' A cancelled run discards the partially written document.
            If glbRelatorioCancelado = True Then
                Call supExcluiArquivo(strArquivoREL)

                supConverteFormatoRELparaSXW = ""
            Else
                supConverteFormatoRELparaSXW = strArquivoREL
            End If
fim:
        Catch ex As Exception
            ' When supTrataErro returns True, Stop breaks into an attached debugger.
            If supTrataErro(Err, "") Then
                Stop
            End If
            ' The document is closed and any open files are released before OpenOffice is
            ' unloaded, mirroring the normal cleanup order.
            If Not iSXW Is Nothing Then
                iSXW.Close(False)
                iSXW = Nothing
            End If
            If byHandleImagem <> 0 Then
                FileClose6(byHandleImagem)
                supExcluiArquivo(strCaminhoImagem)
            End If
            If intHandleSaida <> 0 Then FileClose6(intHandleSaida)
            If bolOfficeCarregado Then supDescarregaOpenOffice(openOffice)
            ' Deletes the temporary image files of every completed record; the slot being filled
            ' is not included.
            If tyfImagem IsNot Nothing Then
                For iREL = 0 To UBound6(tyfImagem, 1) - 1
                    supExcluiArquivo(tyfImagem(iREL).Caminho)
                Next
            End If
        End Try
    End Function
End Module
