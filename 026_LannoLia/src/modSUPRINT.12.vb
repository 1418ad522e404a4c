Imports VBLibrary

' The rest of modSUPRINT: writing and reading the lines of a report file, and the checks that the set-up of a
' report makes (fonts, orientation, page-number width, the PDF's path, the bytes of a picture).
Partial Public Module modSUPRINT

    ' The line held for an overlay (Chr(14) VOLTA_INICIO_LINHA) between two calls of the line printing: fw says the
    ' previous line asked to return to the start of the line, fv is the composed text.
    Private fv As String = ""
    Private fw As Boolean

    ''' <summary>A picture of a report file (its Chr(14) BYTESIMAGEM block) while the file is converted.</summary>
    Friend Structure tyfImagem
        Dim Id As String
        Dim Caminho As String
        Dim Pagina As Integer
        Dim PosicaoX As Single
        Dim PosicaoY As Single
        Dim Comprimento As Single
        Dim Altura As Single
    End Structure

    ''' <summary>
    ''' Writes one line of the report file. A report flagged inSaidaCriptografada is written scrambled (supEmbString);
    ''' the readers pass every line through supDesembString, which leaves plain lines as they are.
    ''' </summary>
    Private Sub zzzPrint(ByVal parNumeroFile As Short, ByVal parLinha As String)
        VB6FileMethods.FilePrintLine6(parNumeroFile, If(glfParametrosRelatorio.inSaidaCriptografada <> 0, supEmbString(parLinha), parLinha))
    End Sub

    ''' <summary>Reads one line of a report file as written by zzzPrint.</summary>
    Private Function zzzLineInput(ByVal parNumeroFile As Integer) As String
        Return supDesembString(VB6FileMethods.FileLineInput6(parNumeroFile))
    End Function

    ''' <summary>Prints an empty line on the printer (file 0) or in the report file.</summary>
    Private Sub zzzImprimeLinhaBranco(ByVal parNumeroFile As Short)
        If parNumeroFile = 0 Then
            Impressora.Imprime("", True)
        Else
            zzzPrint(parNumeroFile, "")
        End If
    End Sub

    ''' <summary>
    ''' Width of the page-number tag in a header line: Chr(14), parTipo and the placeholders that follow it (more
    ''' parTipo or 9s), e.g. Chr(14) &amp; "PPPP" gives 5, replaced by a 5-digit page number; 0 when there is no tag.
    ''' </summary>
    Private Function zzzNumeroDigitoPagina(ByVal parLinha As String, ByVal parTipo As String) As Short
        Dim locPosicao As Integer = InStr(parLinha, Chr(14) & parTipo)
        Dim locTamanho As Short

        If locPosicao = 0 Then Return 0
        locTamanho = 2
        Do While Mid(parLinha, locPosicao + locTamanho, 1) = parTipo OrElse Mid(parLinha, locPosicao + locTamanho, 1) = "9"
            locTamanho += 1S
        Loop
        Return locTamanho
    End Function

    ''' <summary>
    ''' Checks that the printer has the report's fonts (title, both header lines and data), each through
    ''' supVerificaFonte, and leaves the data font selected. The font the printer takes (the equivalent, or the one
    ''' the user chose for the report) goes into the report's settings, which the page is printed in. Output to a
    ''' file only records the font names.
    ''' </summary>
    Private Function zzzVerificaFontes(ByVal parVerificacao As enuVerificacaoFonte) As Boolean
        If glfParametrosRelatorio.inSaidaRelatorio <> 1 Then Return True

        With glfParametrosRelatorio
            Return zzzVerificaFonte(.dsFonteDoTitulo, .nrTamanhoFonteTitulo) AndAlso
                   zzzVerificaFonte(.dsFonteCabecalhoLinha1, .nrTamanhoFonteCabecalhoLinha1) AndAlso
                   zzzVerificaFonte(.dsFonteCabecalhoLinha2, .nrTamanhoFonteCabecalhoLinha2) AndAlso
                   zzzVerificaFonte(.dsFonteDados, .nrTamanhoFonteDados)
        End With
    End Function

    ''' <summary>One font of zzzVerificaFontes (none named: nothing to check).</summary>
    Private Function zzzVerificaFonte(ByRef parFonte As String, ByRef parTamanho As Single) As Boolean
        If parFonte = "" OrElse supVerificaFonte(parFonte, parTamanho) Then Return True
        supSMsgBox("A fonte " & parFonte & " não está disponível na impressora " & Impressora.DeviceName & ".", 48)
        Return False
    End Function

    ''' <summary>The report follows the printer: its orientation (1 portrait) decides glbOrientacao.</summary>
    Private Sub zzzOrientacaoDaImpressora()
        glbOrientacao = If(Impressora.Orientation = 1, enuOrientacao.suRetrato, enuOrientacao.suPaisagem)
    End Sub

    ''' <summary>
    ''' Full name of the PDF that the PDF printer writes: the configured folder (created if missing; the temporary
    ''' folder when none) and name, with the .pdf extension.
    ''' </summary>
    Private Function zzzObtemCaminhoPDF(ByVal parConfiguracaoRelatorio As clsConfiguracaoRelatorio) As String
        Dim locPasta As String = parConfiguracaoRelatorio.EnderecoArquivo
        Dim locNome As String = parConfiguracaoRelatorio.NomeArquivo

        If locPasta = "" Then locPasta = supGetTempPath()
        supMkDir(locPasta)
        If locNome = "" Then locNome = "rel-" & supGeraGUID()
        If LCase(Right(locNome, 4)) <> ".pdf" Then locNome &= ".pdf"
        Return locPasta & If(Right(locPasta, 1) = "\", "", "\") & locNome
    End Function

    ''' <summary>
    ''' Writes the bytes of the picture file parArquivo into the report file, as hexadecimal lines between the
    ''' markers Chr(14) &amp; "&lt;BYTESIMAGEM ID=.. PAGINADEFINICAO=..&gt;" and Chr(14) &amp; "&lt;\BYTESIMAGEM&gt;" that
    ''' the viewer and the PDF conversion read back.
    ''' </summary>
    Private Sub zzzImprimeBytesFigura(ByVal parArquivo As String, ByVal parID As String, ByVal parPaginaDefinicao As Integer)
        Const BYTES_POR_LINHA As Integer = 64
        Dim locBytes As Byte() = IO.File.ReadAllBytes(parArquivo)
        Dim locLinha As New Text.StringBuilder

        zzzPrint(glfNumeroFile, Chr(14) & "<BYTESIMAGEM ID=" & parID & " PAGINADEFINICAO=" & parPaginaDefinicao & ">")
        For locIndice As Integer = 0 To locBytes.Length - 1
            locLinha.Append(locBytes(locIndice).ToString("X2"))
            If (locIndice + 1) Mod BYTES_POR_LINHA = 0 OrElse locIndice = locBytes.Length - 1 Then
                zzzPrint(glfNumeroFile, locLinha.ToString())
                locLinha.Clear()
            End If
        Next
        zzzPrint(glfNumeroFile, Chr(14) & "<\BYTESIMAGEM>")
    End Sub

    ''' <summary>
    ''' Converts a report file (.REL) to a Word document through Word's automation, as supConverteFormatoRELparaSXW
    ''' does through OpenOffice: the text lines in Courier New, Chr(14) &lt;N&gt; makes the next line bold, a form feed
    ''' starts a page, header and footer (between &lt;I&gt; and &lt;F&gt;) and blank lines only when asked; pictures
    ''' are left out. Returns the document's name, or "" when cancelled or Word failed.
    ''' </summary>
    Public Function supConverteFormatoRELparaDOC(parNomeArquivoREL As String,
                                                 Optional parNomeArquivoDOC As String = "",
                                                 Optional parIntervaloPaginas As String = "",
                                                 Optional parImprimeCabecalhoRodape As Boolean = False,
                                                 Optional parImprimeLinhasEmBranco As Boolean = False,
                                                 Optional parProgresso As VBLibrary.VB6Label = Nothing) As String
        Const WD_FORMAT_DOCUMENT As Integer = 0
        Const WD_PAGE_BREAK As Integer = 7
        Dim locArquivoDOC As String
        Dim locHandle As Integer
        Dim locWord As Object = Nothing
        Dim locJaAberta As Boolean = False
        Dim locDocumento As Object = Nothing
        Dim locLinha As String
        Dim locNegrito As Boolean
        Dim locNaImagem As Boolean
        Dim locPagina As Integer = 1

        If parNomeArquivoDOC = "" Then
            locArquivoDOC = Left(parNomeArquivoREL, InStrRev(parNomeArquivoREL, ".")) & "DOC"
        Else
            locArquivoDOC = If(UCase(Right(parNomeArquivoDOC, 4)) <> ".DOC", parNomeArquivoDOC & ".DOC", parNomeArquivoDOC)
        End If

        Try
            If Not modSUFDLIB.supCarregaWord(locWord, locJaAberta) Then Return ""
            locDocumento = locWord.Documents.Add()
            locDocumento.Content.Font.Name = FONTE_COURIER_NEW
            locDocumento.Content.Font.Size = 10

            locHandle = VB6FileMethods.FreeFile6(0)
            VB6FileMethods.FileOpen6(locHandle, parNomeArquivoREL, OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)
            Do While Not VB6FileMethods.EOF6(locHandle)
                VB6Methods.DoEvents6()
                If glbRelatorioCancelado Then Exit Do
                locLinha = zzzLineInput(locHandle)

                If Left(locLinha, 1) = Chr(14) Then
                    If supInStr(locLinha, "<BYTESIMAGEM") Then locNaImagem = True
                    If supInStr(locLinha, "<\BYTESIMAGEM>") Then locNaImagem = False
                    If Left(locLinha, 4) = Chr(14) & "<N>" Then locNegrito = True
                    If Left(locLinha, 2) = Chr(14) & Chr(12) Then
                        locPagina += 1
                        If parProgresso IsNot Nothing Then parProgresso.Caption = "Página " & locPagina
                        locDocumento.Content.InsertBreak(WD_PAGE_BREAK)
                    End If
                    ' The header and footer lie between <I> and <F>; they are skipped unless asked for.
                    If Not parImprimeCabecalhoRodape AndAlso UCase(Left(locLinha, 4)) = Chr(14) & "<I>" Then
                        Do Until UCase(Left(locLinha, 4)) = Chr(14) & "<F>" OrElse VB6FileMethods.EOF6(locHandle)
                            locLinha = zzzLineInput(locHandle)
                        Loop
                    End If
                ElseIf Not locNaImagem AndAlso (locLinha <> "" OrElse parImprimeLinhasEmBranco) Then
                    With locDocumento.Paragraphs.Add().Range
                        .Text = locLinha
                        .Font.Bold = locNegrito
                    End With
                    locNegrito = False
                End If
            Loop
            VB6FileMethods.FileClose6(locHandle)

            If glbRelatorioCancelado Then
                locDocumento.Close(False)
                Return ""
            End If
            locDocumento.SaveAs(locArquivoDOC, WD_FORMAT_DOCUMENT)
            locDocumento.Close(False)
            Return locArquivoDOC

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
            Return ""
        Finally
            If locWord IsNot Nothing AndAlso Not locJaAberta Then locWord.Quit()
        End Try
    End Function

End Module
