' Reads the report file behind the viewer to pull out embedded images, export it as plain text and
' print it, and switches the viewer's navigation controls on or off. Images are stored as hex text
' between ChrW(14)-prefixed <BYTESIMAGEM ...> and <\BYTESIMAGEM> marker lines, and
' zzzBuscaImagemNoArquivo decodes the block matching an ID and page into a temp file whose path it
' returns. zzzExportaTextoSemFormatacao walks the shared channel glfArquivo from its first line
' and passes each line to zzzExportaTextoSemFormatacao_ImprimeLinha, which drops marker and image
' lines. It then resets the view, using zzzDisponibilizaCampos among other helpers.
' zzzImprimeArquivo loads a second instance of this form to open and print a file, making the
' chosen printer the default and then restoring the previous one.
Partial Friend Class frmVisualizacaoRelatorio
    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Returns the path of a temp file holding the decoded image bytes, or an empty string when no
    ''' hex was decoded. With parArquivo &gt; 0, the caller's open channel is read from its current
    ''' position as if already inside the wanted block. Otherwise the report file is reopened and
    ''' scanned from the start of page parPagina for the block whose ID and PAGINADEFINICAO match
    ''' parID and parPagina. When parLinha is not empty, its hex is written first.
    ''' </summary>
    Private Function zzzBuscaImagemNoArquivo(ByVal parArquivo As Integer, ByVal parLinha As String,
                                             ByVal parID As String, ByVal parPagina As Short) As String

        Dim locArquivoBin As Integer
        Dim locCanalBytes As Integer

        Try

            Dim locID_Inicial As String = ""
            Dim locLinhaTexto As String = ""
            Dim locBytes As String = ""
            Dim locAbriuImagem As Short
            Dim locPaginaAtual, locContador As Integer
            Dim locArquivoTemp As String = ""

            ' Clearing parID and parPagina makes them equal the initial locID_Inicial "" and
            ' locPaginaAtual 0. With locAbriuImagem True, every following line without "<" is then
            ' decoded until the closing marker ends the loop.
            If parArquivo > 0 Then
                locArquivoBin = parArquivo
                locAbriuImagem = True
                parID = ""
                parPagina = 0
            Else
                locArquivoBin = VBLibrary.VB6FileMethods.FreeFile6(0)
                VBLibrary.VB6FileMethods.FileOpen6(locArquivoBin, glfNomeArquivo, OpenMode.Input, OpenAccess.Read, OpenShare.Default, -1)
                VBLibrary.VB6FileMethods.FileSeek6(locArquivoBin, 1)
                locContador = 1
                locAbriuImagem = False
                ' Skips ahead to the page's first line. Lines from an opening image marker up to
                ' its closing marker do not advance locContador, so a whole image block counts as
                ' one line. With NrLinhaInicial 3, reading a text line, a three-line image block
                ' and one more text line stops the loop.
                Do While locContador <= glfMatrizPaginas(parPagina).NrLinhaInicial
                    locLinhaTexto = VBLibrary.VB6FileMethods.FileLineInput6(locArquivoBin)
                    If InStr(1, locLinhaTexto, ChrW(14) & "<BYTESIMAGEM", vbTextCompare) > 0 Then
                        locAbriuImagem = True
                    Else
                        If InStr(1, locLinhaTexto, ChrW(14) & "<\BYTESIMAGEM>", vbTextCompare) > 0 Then
                            locAbriuImagem = False
                        End If
                    End If
                    If locAbriuImagem = False Then locContador = locContador + 1
                Loop
                ' Reset so that the scan below decodes only after it meets an opening marker
                ' itself.
                locAbriuImagem = False
            End If

            ' The temp file is opened, and so created, in binary mode even when nothing gets
            ' decoded; its path is then simply not returned.
            locCanalBytes = VBLibrary.VB6FileMethods.FreeFile6(0)
            Dim locArquivoOK As Boolean = False

            locArquivoTemp = supGetTempFileName(supGetTempPath(), "", 0)
            VBLibrary.VB6FileMethods.FileOpen6(locCanalBytes, locArquivoTemp, OpenMode.Binary, OpenAccess.Default, OpenShare.Default, -1)

            If parLinha = "" Then GoTo zzzContinuaBusca

            locBytes = ""
            ' Each pair of hex digits becomes one character: "FF0A" gives Chr(255) and then
            ' Chr(10). An odd trailing digit is read on its own.
            For locContador = 1 To VBLibrary.VB6Methods.Len6(parLinha) Step 2
                locBytes = locBytes & VBLibrary.VB6VariantMethods.Chr6(Val("&H" & Mid(parLinha, locContador, 2)))
            Next locContador
            'Grava os bytes no arquivo temporário;
            VBLibrary.VB6FileMethods.FilePut6(locCanalBytes, locBytes, -1, Nothing)
            locArquivoOK = True

zzzContinuaBusca:

            Do While Not VBLibrary.VB6FileMethods.EOF6(locArquivoBin)

                locLinhaTexto = VBLibrary.VB6FileMethods.FileLineInput6(locArquivoBin)
                locLinhaTexto = supDesembString(locLinhaTexto)

                ' A line is decoded only inside a block whose ID and page both match. Lines
                ' containing "<" are marker lines and are never decoded. Because this test runs
                ' before the marker checks below, the opening marker line itself is not decoded.
                If locAbriuImagem And (locID_Inicial = parID) And (locPaginaAtual = parPagina) And (InStr(locLinhaTexto, "<", vbBinaryCompare) <= 0) Then
                    locBytes = ""
                    For locContador = 1 To VBLibrary.VB6Methods.Len6(locLinhaTexto) Step 2
                        locBytes = locBytes & VBLibrary.VB6VariantMethods.Chr6(Val("&H" & Mid(locLinhaTexto, locContador, 2)))
                    Next locContador
                    'Grava os bytes no arquivo temporário;
                    VBLibrary.VB6FileMethods.FilePut6(locCanalBytes, locBytes, -1, Nothing)
                    locArquivoOK = True
                End If

                ' Reads ID= and PAGINADEFINICAO= from the opening marker, each ending at the next
                ' space or else at ">". For ChrW(14) & "<BYTESIMAGEM ID=7 PAGINADEFINICAO=2>", the
                ' ID is "7" and the page 2. A marker lacking one of them keeps the value from the
                ' previous block.
                If InStr(1, locLinhaTexto, ChrW(14) & "<BYTESIMAGEM", vbTextCompare) > 0 Then
                    locAbriuImagem = True
                    If InStr(locLinhaTexto, "ID=", vbBinaryCompare) > 0 Then
                        If InStr(InStr(locLinhaTexto, "ID=", vbBinaryCompare), locLinhaTexto, " ", vbBinaryCompare) > 0 Then
                            locID_Inicial = Mid(locLinhaTexto, InStr(locLinhaTexto, "ID=", vbBinaryCompare) + 3, InStr(InStr(locLinhaTexto, "ID=", vbBinaryCompare), locLinhaTexto, " ", vbBinaryCompare) - InStr(locLinhaTexto, "ID=", vbBinaryCompare) - 3)
                        Else
                            locID_Inicial = Mid(locLinhaTexto, InStr(locLinhaTexto, "ID=", vbBinaryCompare) + 3, InStr(InStr(locLinhaTexto, "ID=", vbBinaryCompare), locLinhaTexto, ">", vbBinaryCompare) - InStr(locLinhaTexto, "ID=", vbBinaryCompare) - 3)
                        End If
                    End If
                    If InStr(locLinhaTexto, "PAGINADEFINICAO=", vbBinaryCompare) > 0 Then
                        If InStr(InStr(locLinhaTexto, "PAGINADEFINICAO=", vbBinaryCompare), locLinhaTexto, " ", vbBinaryCompare) > 0 Then
                            locPaginaAtual = Mid(locLinhaTexto, InStr(locLinhaTexto, "PAGINADEFINICAO=", vbBinaryCompare) + VBLibrary.VB6Methods.Len6("PAGINADEFINICAO="), InStr(InStr(locLinhaTexto, "PAGINADEFINICAO=", vbBinaryCompare), locLinhaTexto, " ", vbBinaryCompare) - InStr(locLinhaTexto, "PAGINADEFINICAO=", vbBinaryCompare) - VBLibrary.VB6Methods.Len6("PAGINADEFINICAO="))
                        Else
                            locPaginaAtual = Mid(locLinhaTexto, InStr(locLinhaTexto, "PAGINADEFINICAO=", vbBinaryCompare) + VBLibrary.VB6Methods.Len6("PAGINADEFINICAO="), InStr(InStr(locLinhaTexto, "PAGINADEFINICAO=", vbBinaryCompare), locLinhaTexto, ">", vbBinaryCompare) - InStr(locLinhaTexto, "PAGINADEFINICAO=", vbBinaryCompare) - VBLibrary.VB6Methods.Len6("PAGINADEFINICAO="))
                        End If
                    End If
                ElseIf InStr(1, locLinhaTexto, ChrW(14) & "<\BYTESIMAGEM>", vbTextCompare) > 0 Then
                    ' Leaving the block stops decoding. With a caller's channel, only this one
                    ' block is read, and that channel is left just after the closing marker.
                    locAbriuImagem = False
                    If parArquivo > 0 Then
                        Exit Do
                    End If
                End If

            Loop

            ' Any channel other than glfArquivo is closed, including one passed in parArquivo;
            ' glfArquivo itself stays open.
            If Not locArquivoBin = glfArquivo Then
                VBLibrary.VB6FileMethods.FileClose6(locArquivoBin)
            End If
            VBLibrary.VB6FileMethods.FileClose6(locCanalBytes)

            If locArquivoOK Then
                zzzBuscaImagemNoArquivo = locArquivoTemp
            Else
                zzzBuscaImagemNoArquivo = ""
            End If

            Exit Function

        Catch ex As Exception

            ' Closes whatever was opened before the failure, again sparing glfArquivo, and leaves
            ' without assigning a result.
            If locCanalBytes > 0 Then VBLibrary.VB6FileMethods.FileClose6(locCanalBytes)
            If locArquivoBin > 0 And Not locArquivoBin = glfArquivo Then VBLibrary.VB6FileMethods.FileClose6(locArquivoBin)
            If supTrataErro(Err(), "") Then Stop
            Exit Function

        End Try

    End Function

    ''' <summary>
    ''' parCampos 0 or 1 switches all page navigation controls, 2 switches only the horizontal
    ''' scrollbar, and any other value changes nothing.
    ''' </summary>
    Private Sub zzzDisponibilizaCampos(ByVal parAtivo As Boolean, Optional ByVal parCampos As Short = 0)

        Try

            If parCampos = 0 Or parCampos = 1 Then
                cmdAnterior.Enabled = parAtivo
                cmdFinal.Enabled = parAtivo
                cmdInicial.Enabled = parAtivo
                cmdProxima.Enabled = parAtivo
                mskPaginaAtual.Enabled = parAtivo
                zzzEnabledScroll(parAtivo)
                hsbHorizontal.Enabled = parAtivo
            ElseIf parCampos = 2 Then
                hsbHorizontal.Enabled = parAtivo
            End If

        Catch ex As Exception

            If supTrataErro(Err(), "") Then Stop

        End Try

    End Sub

    ''' <summary>
    ''' Switches the vertical scrolling parts together and hides the position marker picPosicao
    ''' while they are disabled.
    ''' </summary>
    Private Sub zzzEnabledScroll(ByVal parEnable As Boolean)

        glfPropriedadesScroll.Enabled = parEnable
        picPosicao.Visible = parEnable
        cmdMove(1).Enabled = parEnable
        cmdMove(0).Enabled = parEnable
        picVertical.Enabled = parEnable

    End Sub

    ''' <summary>
    ''' Writes the report as plain text to parNomeArquivo with its last three characters replaced by
    ''' "TXT", so "REL.SPL" becomes "REL.TXT". Returns True once the whole file is written and the
    ''' view reset, and False when cancelled or on error.
    ''' </summary>
    Private Function zzzExportaTextoSemFormatacao(ByVal parNomeArquivo As String) As Boolean

        Dim locArquivoTexto As Short

        Try

            locArquivoTexto = VBLibrary.VB6FileMethods.FreeFile6(0)
            VBLibrary.VB6FileMethods.FileOpen6(locArquivoTexto, Microsoft.VisualBasic.Left(parNomeArquivo, VBLibrary.VB6Methods.Len6(parNomeArquivo) - 3) & "TXT", OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)

            ' Rewinds the shared channel glfArquivo. On success the loop below leaves it at end of
            ' file.
            VBLibrary.VB6FileMethods.FileSeek6(glfArquivo, 1)
            Dim locPagina As Integer = 1
            Dim locEstaEmItalico As Boolean = False
            Dim locLinha As String = ""
            Dim locAbriuImagem As Boolean
            Dim locPrimeiroRegistro As Boolean
            Dim locContador As Short
            Dim locTamanhoLinha1 As Short
            Dim locNovaLinha As String = ""

            Do Until VBLibrary.VB6FileMethods.EOF6(glfArquivo)

                ' locPagina counts the form feeds seen, so the label shows the current page
                ' against the upper bound of glfMatrizPaginas.
                lblProgresso.Caption = "Página " & locPagina & " de " & VBLibrary.VB6ArrayMethods.UBound6(glfMatrizPaginas, 1)

                ' DoEvents lets a cancel click set glfCancelaExportacao between lines. The flag is
                ' cleared before leaving, so the next export starts uncancelled.
                VBLibrary.VB6Methods.DoEvents6()
                If glfCancelaExportacao Then
                    glfCancelaExportacao = False
                    VBLibrary.VB6FileMethods.FileClose6(locArquivoTexto)
                    Call supExcluiArquivo(lblNomeArquivo.Caption)
                    'Para excluir o arquivo que está por trás da impressão que ficou pela metade;
                    zzzExportaTextoSemFormatacao = False
                    Exit Function
                End If

                locLinha = VBLibrary.VB6FileMethods.FileLineInput6(glfArquivo)
                locLinha = supDesembString(locLinha)
                ' Lines carrying the <N> marker are skipped. If the file ends while skipping,
                ' control jumps to the loop end and the loop finishes.
                Do While InStr(locLinha, ChrW(14) & "<N>", vbBinaryCompare) > 0
                    If VBLibrary.VB6FileMethods.EOF6(glfArquivo) Then GoTo zzzLeLinha
                    locLinha = VBLibrary.VB6FileMethods.FileLineInput6(glfArquivo)
                    locLinha = supDesembString(locLinha)
                Loop

                ' Set by a <CR> marker line. The first line after it is only merged into
                ' locNovaLinha and not written. The next line is merged too and written as the
                ' combined line.
                If locPrimeiroRegistro Then
                    'Para não considerar varredura no texto todo;
                    'Para imprimir o texto com justificação;
                    locPrimeiroRegistro = False
                    If VBLibrary.VB6Methods.Len6(locNovaLinha) > VBLibrary.VB6Methods.Len6(locLinha) Then
                        locTamanhoLinha1 = VBLibrary.VB6Methods.Len6(locNovaLinha)
                    Else
                        locTamanhoLinha1 = VBLibrary.VB6Methods.Len6(locLinha)
                    End If
                    ' Overlays the lines by position: a space in locNovaLinha takes the character
                    ' at the same position in locLinha, and positions past its end are appended.
                    ' "AB  CD" merged with "  ef" gives "ABefCD". Where locLinha is shorter, Mid
                    ' yields "" and the space is kept.
                    For locContador = 1 To locTamanhoLinha1
                        If Mid(locNovaLinha, locContador, 1) = " " Then
                            Mid(locNovaLinha, locContador, 1) = Mid(locLinha, locContador, 1)
                        ElseIf Mid(locNovaLinha, locContador, 1) = "" Then
                            locNovaLinha = locNovaLinha & Mid(locLinha, locContador, 1)
                        End If
                    Next locContador
                    GoTo zzzLeLinha
                End If

                ' Markers are matched on the lowercased first four characters, so both <I> and <i>
                ' start the italic state, which persists across lines until an <F> line.
                If Microsoft.VisualBasic.Left(LCase(locLinha), 4) = ChrW(14) & LCase("<I>") Then
                    locEstaEmItalico = True
                ElseIf Microsoft.VisualBasic.Left(LCase(locLinha), 4) = ChrW(14) & LCase("<F>") Then
                    locEstaEmItalico = False
                ElseIf InStr(locLinha, ChrW(14), vbBinaryCompare) > 0 And InStr(locLinha, "<BYTESIMAGEM", vbBinaryCompare) > 0 Then
                    locAbriuImagem = True
                ElseIf InStr(locLinha, ChrW(14), vbBinaryCompare) > 0 And InStr(locLinha, "<\BYTESIMAGEM>", vbBinaryCompare) > 0 Then
                    locAbriuImagem = False
                ElseIf InStr(locLinha, ChrW(14), vbBinaryCompare) > 0 And InStr(locLinha, "<CR>", vbBinaryCompare) > 0 Then
                    ' The <CR> marker line itself is never written; it only arms the merge above.
                    locPrimeiroRegistro = True
                    GoTo zzzLeLinha
                End If

                'Substitui todo o espaço vazio da primeira linha do parágrafo para imprimir a linha justificada, quando tiver;
                If Not locNovaLinha = "" Then
                    'Para imprimir linha completa;
                    If VBLibrary.VB6Methods.Len6(locNovaLinha) > VBLibrary.VB6Methods.Len6(locLinha) Then
                        locTamanhoLinha1 = VBLibrary.VB6Methods.Len6(locNovaLinha)
                    Else
                        locTamanhoLinha1 = VBLibrary.VB6Methods.Len6(locLinha)
                    End If
                    ' Uses the same positional overlay as above. The result replaces the current
                    ' line, and locNovaLinha is cleared so the merge happens once per <CR>.
                    For locContador = 1 To locTamanhoLinha1
                        If Mid(locNovaLinha, locContador, 1) = " " Then
                            Mid(locNovaLinha, locContador, 1) = Mid(locLinha, locContador, 1)
                        ElseIf Mid(locNovaLinha, locContador, 1) = "" Then
                            locNovaLinha = locNovaLinha & Mid(locLinha, locContador, 1)
                        End If
                    Next locContador
                    locLinha = locNovaLinha
                    locNovaLinha = ""
                End If

                ' With neither option checked, only non-italic, non-blank lines are written. With
                ' only blank lines checked, non-italic lines are written, blank ones included. In
                ' every case the helper still drops marker lines and image lines.
                If chkExportarCabecalhoRodape.Value And chkExportarLinhasBranco.Value Then
                    'Imprime para o arquivo;
                    '10/06/2014
                    'chkExportarCabecalhoRodape = Cabeçalho paginação;
                    'chkExportarLinhasBranco = Linhas em branco;
                    '1 - Quando selecionar as duas opções, imprimi normalmente as linhas em branco;
                    Call zzzExportaTextoSemFormatacao_ImprimeLinha(locLinha, locAbriuImagem, locArquivoTexto)
                ElseIf chkExportarCabecalhoRodape.Value And Not chkExportarLinhasBranco.Value Then
                    '2 - Quando marcar apenas cabecalho e rodape, então não imprime as linhas totalmente em branco apenas cabecalho e rodape e as outras linhas que não forem espaço em branco, conteudo do texto;
                    If Trim(locLinha) <> "" Then
                        Call zzzExportaTextoSemFormatacao_ImprimeLinha(locLinha, locAbriuImagem, locArquivoTexto)
                    End If
                ElseIf Not chkExportarCabecalhoRodape.Value And chkExportarLinhasBranco.Value Then
                    If locEstaEmItalico = False Then
                        Call zzzExportaTextoSemFormatacao_ImprimeLinha(locLinha, locAbriuImagem, locArquivoTexto)
                    End If
                ElseIf Not locEstaEmItalico And Trim(locLinha) <> "" Then
                    Call zzzExportaTextoSemFormatacao_ImprimeLinha(locLinha, locAbriuImagem, locArquivoTexto)
                End If

                ' Counts pages only for the progress label; a form feed in a line that was
                ' filtered out still counts.
                If InStr(locLinha, vbFormFeed, vbBinaryCompare) <> 0 Then locPagina = locPagina + 1    'Quebra de página;

zzzLeLinha:

            Loop

            ' A merged line still held when the file ends is written under the same options.
            If Not locNovaLinha = "" And (chkExportarCabecalhoRodape.Value Or Not locEstaEmItalico) And (chkExportarLinhasBranco.Value Or Trim(locNovaLinha) <> "") Then
                Call zzzExportaTextoSemFormatacao_ImprimeLinha(locNovaLinha, locAbriuImagem, locArquivoTexto)
            End If

            ' The output is closed before the view is reset to horizontal position 0, navigation
            ' fields are disabled and the first sheet is shown.
            VBLibrary.VB6FileMethods.FileClose6(locArquivoTexto)
            Call zzzMostraOcultaBotoesBarraBotoes(False)
            'Para posicionar a folha;
            hsbHorizontal.Value = 0
            Call zzzPosicaoScroll(0)
            Call zzzDisponibilizaCampos(False)
            Call zzzMostraFolha(0, glfLinhasPolegada, 1, 0)
            zzzExportaTextoSemFormatacao = True

        Catch ex As Exception

            ' Closes the output file and reports failure; glfArquivo stays open wherever reading
            ' stopped.
            VBLibrary.VB6FileMethods.FileClose6(locArquivoTexto)
            If supTrataErro(Err(), "") Then Stop
            zzzExportaTextoSemFormatacao = False

        End Try

    End Function

    ''' <summary>
    ''' Writes a line only when it has no ChrW(14) marker character and lies outside an image block,
    ''' so marker lines and hex image data never reach the text file.
    ''' </summary>
    Private Sub zzzExportaTextoSemFormatacao_ImprimeLinha(ByVal locLinha As String, ByVal locAbriuImagem As Boolean, ByVal locArquivoTexto As Short)

        If (InStr(1, locLinha, ChrW(14), vbTextCompare) = 0) And locAbriuImagem = False Then

            VBLibrary.VB6FileMethods.FilePrintLine6(locArquivoTexto, locLinha)

        End If

    End Sub

    ''' <summary>
    ''' Prints parArquivo to the named printer through a separately loaded instance of this form,
    ''' making that printer the default while printing. An empty printer name means the current
    ''' default, and a parInicio or parFim of 0 means pages 1 to 32000.
    ''' </summary>
    Private Sub zzzImprimeArquivo(ByVal parArquivo As String, ByVal parImpressora As String, ByVal parInicio As Integer, ByVal parFim As Integer, ByVal parCopias As Short, ByVal parOrientacao As Short)

        Dim locFrmLocal As New frmVisualizacaoRelatorio
        Dim locImpressoraPadrao As VBLibrary.VB6Printer

        Try

            Dim locBuscouImpressora As Boolean
            Dim locContador As Short
            Dim locExibeMensagem As Boolean
            Dim locPrinter As VBLibrary.VB6Printer

            parImpressora = Trim(parImpressora)
            If parImpressora = "" Then
                parImpressora = Impressora.DeviceName
            End If

            If parInicio = 0 Or parFim = 0 Then
                parInicio = 1
                parFim = 32000
            End If

            'Busca a impressora padrão;
            For Each locPrinter In VisualBasic6_Support.Printers6
                ' Keeps the printer object matching the current default so it can be restored
                ' after printing or on error; it stays Nothing if none matches.
                If StrComp(Impressora.DeviceName, locPrinter.DeviceName, CompareMethod.Text) = 0 Then
                    locImpressoraPadrao = locPrinter
                End If
            Next

            Call VBLibrary.VB6Methods.Load6(locFrmLocal)
            ' Only when locExibeMensagem comes back True from AbreArquivo is the printer named in
            ' the file compared with parImpressora. Answering No then leaves without printing.
            Call locFrmLocal.AbreArquivo(parArquivo, locExibeMensagem)

            If locExibeMensagem Then
                If StrComp(locFrmLocal.NomeImpressora, parImpressora, CompareMethod.Text) <> 0 Then
                    If supFMsgBox("A impressora selecionada não é igual à impressora especificada no arquivo. A impressão poderá resultar diferente do que é esperado. Deseja continuar?", vbQuestion + vbYesNo, vbYes) = vbNo Then GoTo zzzSair
                End If
            End If

            For Each locPrinter In VisualBasic6_Support.Printers6
                ' The requested printer must be found by name. If it is not, printing is skipped
                ' and the invalid-printer message is shown.
                If StrComp(locPrinter.DeviceName, parImpressora, CompareMethod.Text) = 0 Then
                    Impressora.DefaultPrinter = locPrinter
                    locBuscouImpressora = True
                    Exit For
                End If
            Next

            If locBuscouImpressora = False Then GoTo zzzImpressoraDeFax

            'Adicionada opção para imprimir X cópias do relatório;
            For locContador = 1 To parCopias

                ' Each copy is a separate ImprimeRelatorio call, given its copy number as text. A
                ' parCopias of 0 or less prints nothing, and a cancelled print stops the remaining
                ' copies.
                Call locFrmLocal.ImprimeRelatorio(parInicio, parFim, CStr(locContador), parArquivo, parOrientacao)

                If locFrmLocal.ImpressaoCancelada Then Exit For

            Next locContador

            ' Restores the default printer saved before printing.
            Impressora.DefaultPrinter = locImpressoraPadrao
            locImpressoraPadrao = Impressora.DefaultPrinter

zzzSair:

            ' The helper form is unloaded on every exit path, including the No answer, the invalid
            ' printer and the error handler.
            If locFrmLocal IsNot Nothing Then
                Call VBLibrary.VB6Methods.Unload6(locFrmLocal) : locFrmLocal = Nothing
            End If

            Exit Sub

zzzImpressoraDeFax:

            Call supMsgBox("A impressora informada não é uma impressora válida.", vbExclamation, "")

            If locFrmLocal IsNot Nothing Then
                Call VBLibrary.VB6Methods.Unload6(locFrmLocal) : locFrmLocal = Nothing
            End If

            Exit Sub


        Catch ex As Exception

            ' Restores the saved default only if it was found, then unloads the helper form and
            ' shows a general failure message.
            If locImpressoraPadrao IsNot Nothing Then Impressora.DefaultPrinter = locImpressoraPadrao

            If locFrmLocal IsNot Nothing Then
                Call VBLibrary.VB6Methods.Unload6(locFrmLocal) : locFrmLocal = Nothing
            End If

            Call supSMsgBox("Não foi possível efetuar a impressão. A operação foi cancelada pelo usuário ou ocorreu algum problema técnico na impressora.", 48)
            Exit Sub

        End Try

    End Sub

End Class
