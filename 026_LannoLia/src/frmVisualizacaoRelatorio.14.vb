' Shows a text report in the viewer form, either as plain text in txtTexto or as a scrolled
' drawing in picTexto. zzzMostraFolhaTextual reads the report file glfArquivo line by line and
' keeps a padded copy of each line in a support file named by glfNomeArquivoTemporario. Pages
' already passed are re-read from that support file by seeking, so it does not have to be rebuilt.
' zzzMoveHorizontal and zzzMoveVertical turn scroll positions into redraws or control moves, and
' both do nothing while glfArquivo is 0. State is shared through form-level globals such as
' glfLinhaTopo, glfNrLinhasArquivoApoio, glfComprimentoPapel, glfNrColunasFolha and linhaAnterior.
Option Strict Off
Option Explicit On

Imports VBLibrary.VB6FileMethods
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods

Partial Friend Class frmVisualizacaoRelatorio
    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Fills txtTexto with one screenful starting at parPagina, which the seek arithmetic treats as
    ''' a 1-based line number. If parPagina is at or above glfLinhaTopo, the lines are read back
    ''' from the support file. Otherwise the report is read from its start, and any lines not yet
    ''' copied are appended to the support file. Either way each line is cut to the horizontal
    ''' scroll window, an end-of-report banner may be added, and the status bar page number is
    ''' refreshed.
    ''' </summary>
    Private Sub zzzMostraFolhaTextual(ByVal parPagina As Integer)
        Dim xArquivoTemp As String = ""
        Dim xArquivoTemp1 As Integer
        Dim xArquivoTemp2 As Integer
        Dim xArquivoEntrada As Integer
        Dim xNomeArquivoTemp As String = ""
        ' Set when a report line is wider than glfNrColunasFolha. That widens the sheet, so the
        ' whole support file is rewritten with the new padding after display.
        Dim xLinhaMaior As Boolean
        Dim xI As Short
        Dim xLinha As String = ""
        Dim xLinhaPontilhada As String = ""
        Dim xColuna As Integer
        Dim xTamanhoLinha As Short
        Dim xMensagem As String = ""
        ' Set by a "<CR>" control line, so that the next data line is merged into xLinhaPontilhada
        ' instead of being counted as a new line.
        Dim xCaracterAnterior As Short
        ' True between the "<BYTESIMAGEM" and "<\BYTESIMAGEM>" control lines; the data lines
        ' between them are skipped.
        Dim xLinhaImpresso As Short
        Dim xLinhasBrancoFolha As Integer
        Dim xTotalLinhasPrograma As Integer
        Dim xTotalLinhas As Integer
        Dim xMatrizLinhas() As String

        Try
            'Exibe somente uma página
            If parPagina <= glfLinhaTopo Then
                'se parpagina já foi exibida

                'Abre o arquivo temporário que contém as linhas truncadas
                xArquivoTemp1 = FreeFile6(0)
                ' The support file is only read here, and it is closed again before the branch
                ' ends.
                FileOpen6(xArquivoTemp1, glfNomeArquivoTemporario, OpenMode.Input, OpenAccess.Read, OpenShare.Default, -1)

                If parPagina = 1 Then
                    FileSeek6(xArquivoTemp1, 1)
                Else
                    ' The position assumes each stored line is glfComprimentoPapel characters plus
                    ' a two-character line ending. For example, parPagina 3 with
                    ' glfComprimentoPapel 80 seeks to 2 * 82 + 1 = 165. For page 1 the formula
                    ' also gives 1.
                    FileSeek6(xArquivoTemp1, ((parPagina - 1) * (glfComprimentoPapel + 2) + 1))
                End If
                xTotalLinhasPrograma = 0
                xTotalLinhas = 0
                txtTexto.Text = ""
                xMensagem = ""
                Do While Not EOF6(xArquivoTemp1)
                    xTotalLinhasPrograma = xTotalLinhasPrograma + 1

                    xArquivoTemp = FileLineInput6(xArquivoTemp1)
                    ' Blank lines are counted so that a screen made only of blank lines does not
                    ' get the end banner.
                    If Trim(xArquivoTemp) = "" Then
                        xLinhasBrancoFolha = xLinhasBrancoFolha + 1
                    End If
                    xTotalLinhas = xTotalLinhas + 1
                    xMensagem = xMensagem & xArquivoTemp & vbNewLine
                    ' Reads at most glfNrLinhasPagina lines, fewer if the support file ends first.
                    If xTotalLinhas >= (glfNrLinhasPagina) Then Exit Do
                Loop

                ' Each line ended with vbNewLine, so the split leaves an empty last element. That
                ' element adds one more line break, which is trimmed near the end of the method.
                xMatrizLinhas = Split6(xMensagem, vbNewLine, -1, CompareMethod.Binary)

                xMensagem = ""

                'Loop e atribuição nos varios objetos tipo line
                For xTotalLinhasPrograma = 0 To UBound6(xMatrizLinhas, 1)
                    'Prepara a entrada para a folha de rosto
                    xMensagem = xMensagem & Mid(xMatrizLinhas(xTotalLinhasPrograma),
                        hsbHorizontal.Value + 1,
                        glfNrColunasTela) & vbNewLine
                Next xTotalLinhasPrograma

                txtTexto.Text = xMensagem

                ' The banner is shown only when this read reached the end of the support file with
                ' less than a full screen of lines.
                If EOF6(xArquivoTemp1) And xTotalLinhas < glfNrLinhasPagina Then

                    xArquivoTemp = "----------------------------------------------- Fim do relatório " & "-----------------------------------------------"
                    Do While Len6(xArquivoTemp) < glfNrColunasFolha
                        xArquivoTemp = xArquivoTemp & "-"
                    Loop
                    xArquivoTemp = Mid(xArquivoTemp, hsbHorizontal.Value + 1, glfNrColunasTela)

                    ' Cuts one character from each end per pass, keeping the banner centred. For
                    ' example, a 100-character banner with glfComprimentoPapel 96 needs two passes
                    ' to reach 96.
                    Do While Len6(xArquivoTemp) > zzzMax(1, glfComprimentoPapel)
                        xArquivoTemp = Mid(xArquivoTemp, 2, Len6(xArquivoTemp) - 2)
                    Loop

                    If xTotalLinhas = xLinhasBrancoFolha Then
                        xArquivoTemp = ""
                    End If

                    ' A banner cut to under 16 characters is not shown at all.
                    If Len6(xArquivoTemp) >= 16 Then
                        txtTexto.AppendText(vbNewLine & xArquivoTemp)
                    End If
                End If
                FileClose6(xArquivoTemp1)
            Else
                ' Rewinds the report to its first line, because the line counter xTotalLinhas is
                ' rebuilt from the start on every call.
                FileSeek6(glfArquivo, 1)
                xTotalLinhas = 0
                txtTexto.Text = ""
                xMensagem = ""
                'Atribui a variável global que guardará o valor da primeira linha
                glfLinhaTopo = parPagina
                'Abre o arquivo temporário que contém as linhas truncadas
                xArquivoTemp1 = FreeFile6(0)
                ' Append mode adds to what earlier calls wrote. glfNrLinhasArquivoApoio holds how
                ' many lines are already stored, so each report line is written only once.
                FileOpen6(xArquivoTemp1, glfNomeArquivoTemporario, OpenMode.Append, OpenAccess.Default, OpenShare.Default, -1)

                'True se estiver processando o trecho que deve ser omitido
                xLinhaImpresso = False
                'Loop e atribuição nos varios objetos tipo line
                xTotalLinhas = -1
                Do While Not EOF6(glfArquivo)
                    xArquivoTemp = FileLineInput6(glfArquivo)

                    ' A U+201C character anywhere in a line stops reading the report.
                    If InStr(1, xArquivoTemp, ChrW(&H201C), CompareMethod.Text) > 0 Then
                        Exit Do
                    ElseIf InStr(xArquivoTemp, Chr(14)) = 0 Then
                        If Not xLinhaImpresso Then
                            'Criptografia ou descriptografia da string
                            xArquivoTemp = supDesembString(xArquivoTemp)
                            If Len6((xArquivoTemp)) > glfNrColunasFolha Then

                                ' The scroll bar maximum grows by the excess width. Paper width
                                ' and sheet columns both become this line's length, so later lines
                                ' are padded to it.
                                hsbHorizontal.Max = hsbHorizontal.Max + (Len6((xArquivoTemp)) - glfNrColunasFolha)
                                glfNrColunasFolha = Len6(xArquivoTemp)
                                glfComprimentoPapel = glfNrColunasFolha

                                xLinhaMaior = True
                            End If

                            'Modos de apresentação do relatório
                            If xCaracterAnterior Then
                                xCaracterAnterior = False

                                ' The merge walks the longer of the two strings. A space in
                                ' xLinhaPontilhada takes the character at the same position of the
                                ' current line. A "‹" appends that character to the end of
                                ' xLinhaPontilhada.
                                If Len6(xLinhaPontilhada) > Len6(xArquivoTemp) Then
                                    xTamanhoLinha = Len6(xLinhaPontilhada)
                                Else
                                    xTamanhoLinha = Len6(xArquivoTemp)
                                End If

                                For xI = 1 To xTamanhoLinha
                                    If Mid$(xLinhaPontilhada, xI, 1) = " " Then
                                        Mid$(xLinhaPontilhada, xI, 1) = Mid$(xArquivoTemp, xI, 1)
                                    ElseIf Mid$(xLinhaPontilhada, xI, 1) = "‹" Then
                                        xLinhaPontilhada = xLinhaPontilhada & Mid$(xArquivoTemp, xI, 1)
                                    End If
                                Next xI

                            Else
                                ' xTotalLinhas starts at -1, so the first counted data line is
                                ' index 0. Overprint merges in the branch above do not advance it.
                                xTotalLinhas = xTotalLinhas + 1
                                ' Stops once the line just past glfLinhaTopo plus one screen is
                                ' reached.
                                If (glfNrLinhasPagina + glfLinhaTopo) = xTotalLinhas Then
                                    Exit Do
                                End If

                                If xLinhaPontilhada <> "" Then
                                    If Len6(xLinhaPontilhada) > Len6(xArquivoTemp) Then
                                        xTamanhoLinha = Len6(xLinhaPontilhada)
                                    Else
                                        xTamanhoLinha = Len6(xArquivoTemp)
                                    End If

                                    For xI = 1 To xTamanhoLinha
                                        If Mid$(xLinhaPontilhada, xI, 1) = " " Then
                                            Mid$(xLinhaPontilhada, xI, 1) = Mid$(xArquivoTemp, xI, 1)
                                        ElseIf Mid$(xLinhaPontilhada, xI, 1) = "‹" Then
                                            xLinhaPontilhada = xLinhaPontilhada & Mid$(xArquivoTemp, xI, 1)
                                        End If
                                    Next xI

                                    ' Only lines at or after the top line go to the screen, but
                                    ' earlier lines still pass through the support-file write
                                    ' below.
                                    If xTotalLinhas >= glfLinhaTopo Then
                                        xMensagem = xMensagem & xLinhaPontilhada & vbNewLine
                                    End If


                                    ' Writes only lines not yet in the support file, padded to
                                    ' glfComprimentoPapel, and advances the stored-line count.
                                    If glfNrLinhasArquivoApoio <= xTotalLinhas Then
                                        FilePrintLine6(xArquivoTemp1, xLinhaPontilhada & Space((glfComprimentoPapel - Len6(xLinhaPontilhada))))
                                        glfNrLinhasArquivoApoio += 1
                                    ElseIf glfNrLinhasArquivoApoio = xTotalLinhas Then
                                        FilePrintLine6(xArquivoTemp1, xLinhaPontilhada & Space((glfComprimentoPapel - Len6(xLinhaPontilhada))))
                                    End If

                                    xLinhaPontilhada = ""
                                Else
                                    If xTotalLinhas >= glfLinhaTopo Then
                                        xMensagem = xMensagem & xArquivoTemp & vbNewLine
                                    End If
                                    If glfNrLinhasArquivoApoio <= xTotalLinhas Then
                                        ' Lines wider than the paper are written unpadded. Such a
                                        ' line has already set xLinhaMaior, so the rewrite after
                                        ' display pads the whole file again.
                                        If Len6(xArquivoTemp) > glfComprimentoPapel Then
                                            FilePrintLine6(xArquivoTemp1, xArquivoTemp)
                                        Else
                                            FilePrintLine6(xArquivoTemp1, xArquivoTemp & Space(glfNrColunasFolha - Len6(xArquivoTemp)))
                                        End If
                                        glfNrLinhasArquivoApoio += 1
                                    ElseIf glfNrLinhasArquivoApoio = xTotalLinhas Then
                                        If Len6(xArquivoTemp) > glfComprimentoPapel Then
                                            FilePrintLine6(xArquivoTemp1, xArquivoTemp)
                                        Else
                                            FilePrintLine6(xArquivoTemp1, xArquivoTemp & Space((glfComprimentoPapel - Len6(xArquivoTemp))))
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' Chr(14) together with Chr(12) marks a page break. It counts as a line
                        ' and becomes a dashed "Quebra de página" banner.
                        If InStr(xArquivoTemp, Chr(14)) > 0 And InStr(xArquivoTemp, Chr(12)) > 0 Then

                            xTotalLinhas = xTotalLinhas + 1

                            ' The banner is centred to the paper width, padded with dashes to
                            ' exactly glfComprimentoPapel characters, and stored, so every stored
                            ' line keeps the fixed length the seek relies on.
                            If xTotalLinhas >= glfNrLinhasArquivoApoio Then
                                'Loop para fazer a impressão da linha
                                xLinha = "----------------------------------------------- Quebra de página " & "-----------------------------------------------"
                                Do While Len6(xLinha) > zzzMax(1, glfComprimentoPapel)
                                    xLinha = Mid(xLinha, 2, Len6(xLinha) - 2)
                                Loop
                                Do While Len6(xLinha) < glfComprimentoPapel
                                    xLinha = xLinha & "-"
                                Loop

                                FilePrintLine6(xArquivoTemp1, xLinha)

                                xArquivoTemp = xLinha
                                ' A break met before any line has been added to the screen text is
                                ' stored but not shown.
                                If xMensagem <> "" Then
                                    xMensagem = xMensagem & xArquivoTemp & vbNewLine
                                End If
                                glfNrLinhasArquivoApoio += 1
                            ElseIf xTotalLinhas >= glfLinhaTopo Then
                                'Loop para fazer a impressão da linha
                                xLinha = "----------------------------------------------- Quebra de página " & "-----------------------------------------------"
                                ' The break was already stored by an earlier call, so here the
                                ' banner is only built for display.
                                Do While Len6(xLinha) < glfNrColunasFolha
                                    xLinha = xLinha & "-"
                                Loop
                                xArquivoTemp = xLinha

                                Do While Len6(xArquivoTemp) > zzzMax(1, glfComprimentoPapel)
                                    xArquivoTemp = Mid(xArquivoTemp, 2, Len6(xArquivoTemp) - 2)
                                Loop

                                xMensagem = xMensagem & xArquivoTemp & vbNewLine
                            End If
                        Else
                            ' Any other Chr(14) line is a control line and is decoded before it is
                            ' inspected; control lines never count toward xTotalLinhas.
                            xArquivoTemp = supDesembString(xArquivoTemp)

                            If InStr(xArquivoTemp, "<BYTESIMAGEM") > 0 Then
                                xLinhaImpresso = True
                            ElseIf InStr(xArquivoTemp, "<\BYTESIMAGEM>") > 0 Then
                                xLinhaImpresso = False
                            ElseIf InStr(xArquivoTemp, "<CR>") > 0 Then
                                xCaracterAnterior = True
                            End If
                        End If
                    End If
                    xArquivoTemp = ""
                    ' This second stop condition also catches page-break lines, which do not pass
                    ' the check inside the data branch.
                    If (xTotalLinhas - glfLinhaTopo) > glfNrLinhasPagina Then
                        Exit Do
                    End If
                Loop

                FileClose6(xArquivoTemp1)

                ' Cuts each collected line to the horizontal window, starting after
                ' hsbHorizontal.Value columns and taking glfNrColunasTela characters, as the
                ' cached branch does.
                xMatrizLinhas = Split6(xMensagem, vbNewLine, -1, CompareMethod.Binary)

                xMensagem = ""

                'Loop e atribuição nos varios objetos tipo line
                For xTotalLinhasPrograma = 0 To UBound6(xMatrizLinhas, 1)
                    'Prepara a entrada para a folha de rosto
                    xMensagem = xMensagem & Mid(xMatrizLinhas(xTotalLinhasPrograma),
                        hsbHorizontal.Value + 1,
                        glfNrColunasTela) & vbNewLine
                Next xTotalLinhasPrograma

                txtTexto.Text = xMensagem

                ' Unlike the cached branch, this banner has no blank-screen or minimum-length
                ' check.
                If EOF6(glfArquivo) Then
                    xArquivoTemp = "----------------------------------------------- Fim do relatório " & "-----------------------------------------------"
                    Do While Len6(xArquivoTemp) < glfNrColunasFolha
                        xArquivoTemp = xArquivoTemp & "-"
                    Loop
                    xArquivoTemp = Mid(xArquivoTemp, hsbHorizontal.Value + 1, glfNrColunasTela)

                    Do While Len6(xArquivoTemp) > zzzMax(1, glfComprimentoPapel)
                        xArquivoTemp = Mid(xArquivoTemp, 2, Len6(xArquivoTemp) - 2)
                    Loop

                    txtTexto.AppendText(vbNewLine & xArquivoTemp)
                End If
            End If

            'Verifica necessidade de atualizar valor dos objetos
            If xLinhaMaior Then
                'Chama sub que grava o arquivo com os ajustes necessários
                xNomeArquivoTemp = supGetTempFileName(supGetTempPath(), "", 0)
                ' Copies the support file line by line into a new temporary file, padding each
                ' line with spaces up to glfComprimentoPapel. The copy then replaces the original,
                ' so earlier lines match the widened record length used by the seek.
                xArquivoEntrada = FreeFile6(0)
                FileOpen6(xArquivoEntrada, glfNomeArquivoTemporario, OpenMode.Input, OpenAccess.Read, OpenShare.Default, -1)
                xArquivoTemp2 = FreeFile6(0)
                FileOpen6(xArquivoTemp2, xNomeArquivoTemp, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)
                Do While Not EOF6(xArquivoEntrada)
                    xArquivoTemp = FileLineInput6(xArquivoEntrada)
                    FilePrintLine6(xArquivoTemp2, xArquivoTemp & Space(If(glfComprimentoPapel < Len6(xArquivoTemp), 0, glfComprimentoPapel - Len6(xArquivoTemp))))
                Loop
                FileClose6(xArquivoEntrada)
                FileClose6(xArquivoTemp2)
                'apaga arquivo temporário original
                supExcluiArquivo(glfNomeArquivoTemporario)
                'renomeia arquivo original
                FileCopy(xNomeArquivoTemp, glfNomeArquivoTemporario)
                supExcluiArquivo(xNomeArquivoTemp)
            End If

            'Adequação do texto da status bar para identificação da página inicial no arquivo
            xTotalLinhas = 0
            For xTotalLinhasPrograma = 1 To UBound6(glfMatrizPaginas, 1)
                xTotalLinhas = xTotalLinhas + (glfMatrizPaginas(xTotalLinhasPrograma).NrLinhaSemConfiguracao + 1)

                If parPagina < xTotalLinhas Then
                    xColuna = xTotalLinhasPrograma
                    Exit For
                End If
            Next xTotalLinhasPrograma

            If xColuna = 0 Then
                xColuna = UBound6(glfMatrizPaginas, 1)
            End If

            ' The page counter appears only when the report has page breaks.
            If glfTemQuebraPagina Then
                lblStatus.Caption = "Arquivo aberto:" & Space(1) & glfNomeArquivoExibicao & Space(11) & "Página" & Space(1) & CStr(xColuna) & Space(1) & "de" & Space(1) & UBound6(glfMatrizPaginas, 1)
            Else
                lblStatus.Caption = "Arquivo aberto:" & Space(1) & glfNomeArquivoExibicao
            End If

            'Ajuste no conteúdo do arquivo, para ser possível transferir para o
            'txtTexto. Pois o txtTexto aparentemente resume as informações da seguinte foma:
            '\n\r = \r
            xMensagem = txtTexto.Text

            ' Removes at most one trailing LF and then one trailing CR, dropping the final line
            ' break left by the split and join above.
            If Strings.Right(xMensagem, 1) = vbLf Then
                xMensagem = Strings.Left(xMensagem, Len6(xMensagem) - 1)
            End If

            If Strings.Right(xMensagem, 1) = vbCr Then
                xMensagem = Strings.Left(xMensagem, Len6(xMensagem) - 1)
            End If

            txtTexto.Text = xMensagem

            Exit Sub
        Catch excep As Exception
            ' supTrataErro decides whether to break into the debugger. After that the support file
            ' handle is closed, because the error may have come before the normal close.
            If supTrataErro(Err, "") Then Stop

            FileClose6(xArquivoTemp1)
        End Try
    End Sub

    ''' <summary>
    ''' Enables or disables the toolbar buttons to match parAtivo. The zoom mode, whether the file
    ''' is encrypted, its extension and the current zoom limits can force individual buttons off.
    ''' </summary>
    Private Sub zzzMostraOcultaBotoesBarraBotoes(ByVal parAtivo As Boolean)
        Try
            sbbButtonBar.ButtonEnabled("Abre") = parAtivo
            sbbButtonBar.ButtonEnabled("Exclui") = parAtivo
            sbbButtonBar.ButtonEnabled("Imprime") = parAtivo
            ' The search buttons stay off while the page-width zoom is in use, even when parAtivo
            ' is True.
            If glfZoom = enuZoom.ZoomLarguraPagina Then
                sbbButtonBar.ButtonEnabled("Localiza") = False
                sbbButtonBar.ButtonEnabled("Localiza próxima") = False
                sbbButtonBar.ButtonEnabled("Largura da página") = False
            Else
                sbbButtonBar.ButtonEnabled("Localiza") = parAtivo
                sbbButtonBar.ButtonEnabled("Localiza próxima") = parAtivo
            End If
            sbbButtonBar.ButtonEnabled("Largura da página") = parAtivo

            'Se o arquivo que está sendo analisado estiver criptorafado, não permite exportar para
            'txt ou pdf
            If glfArquivoCriptografado Then
                ' Every export button is disabled for an encrypted file, whatever parAtivo is.
                sbbButtonBar.ButtonEnabled("Exporta para Texto") = False
                sbbButtonBar.ButtonEnabled("Exporta para HTML") = False
                sbbButtonBar.ButtonEnabled("Exporta para PDF") = False
                sbbButtonBar.ButtonEnabled("Exporta para LibreOffice") = False
                sbbButtonBar.ButtonEnabled("Exporta para Microsoft Word") = False
            Else

                'Se o arquivo já está no formato txt, não faz sentido exportar novamente para texto. Desabilita
                If LCase(Strings.Right(glfNomeArquivo, 4)) = ".txt" Then
                    ' The extension check ignores case because both sides are compared in lower
                    ' case.
                    sbbButtonBar.ButtonEnabled("Exporta para Texto") = False
                Else
                    sbbButtonBar.ButtonEnabled("Exporta para Texto") = parAtivo
                End If

                sbbButtonBar.ButtonEnabled("Exporta para HTML") = parAtivo
                sbbButtonBar.ButtonEnabled("Exporta para PDF") = parAtivo
                sbbButtonBar.ButtonEnabled("Exporta para LibreOffice") = parAtivo
                sbbButtonBar.ButtonEnabled("Exporta para Microsoft Word") = parAtivo

            End If

            sbbButtonBar.ButtonEnabled("Muda para modo gráfico") = parAtivo
            sbbButtonBar.ButtonEnabled("Muda para modo texto") = parAtivo

            If parAtivo Then
                ' At Zoom05x there is no smaller zoom, so the button is off. Otherwise
                ' zzzMostraBotoesZoom decides.
                If glfZoom = enuZoom.Zoom05x Then
                    sbbButtonBar.ButtonEnabled("Diminui zoom") = False
                Else
                    sbbButtonBar.ButtonEnabled("Diminui zoom") = zzzMostraBotoesZoom()

                End If
            Else
                sbbButtonBar.ButtonEnabled("Diminui zoom") = False
            End If

            If parAtivo Then
                ' At Zoom4x there is no larger zoom, so the button is off. Otherwise
                ' zzzMostraBotoesZoom decides.
                If glfZoom = enuZoom.Zoom4x Then
                    sbbButtonBar.ButtonEnabled("Aumenta zoom") = False
                Else
                    sbbButtonBar.ButtonEnabled("Aumenta zoom") = zzzMostraBotoesZoom()

                End If
            Else
                sbbButtonBar.ButtonEnabled("Aumenta zoom") = False
            End If

            Exit Sub
        Catch excep As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Applies a horizontal scroll. In graphic mode the drawn page is shifted by whole character
    ''' widths. In text mode the current screen is redrawn so that it picks up the new
    ''' hsbHorizontal.Value.
    ''' </summary>
    Private Sub zzzMoveHorizontal(ByVal parColuna As Short)
        Try
            'parColuna é a coluna que o scroll está posicionado, pois o scroll já
            'foi atualizado pela operação quando este evento foi chamado

            If glfArquivo = 0 Then Exit Sub

            If glfTipoVisualizacao = enuTipoVisualizacao.GRAFICA Then
                ' A zero character width would make the column limit below divide by zero, so
                ' nothing is moved until a width is known.
                If glfComprimentoMaiorCaracter = 0 Then Exit Sub

                'Se picTexto a parColuna a ser mostrado fizer o picTexto passar do final
                'da picTela, não faz nada
                If parColuna > Int((picTexto.ScaleWidth - hsbHorizontal.Width) / glfComprimentoMaiorCaracter) Then
                    Exit Sub
                End If

                ' The shift is the column difference times the widest character. For example, a
                ' width of 100 and a move from column 3 to column 5 subtracts 200 from
                ' picTexto.Left.
                If parColuna > glfColunaAnterior Then
                    'Movimentação para a direita
                    'O controle se move para esquerda
                    picTexto.Left = picTexto.Left - glfComprimentoMaiorCaracter * (parColuna - glfColunaAnterior)
                    'Cada coluna equivale ao comprimento do maior caracter
                Else
                    'Movimentação para a esquerda
                    'O controle se move para direita
                    picTexto.Left = picTexto.Left + glfComprimentoMaiorCaracter * (glfColunaAnterior - parColuna)
                    'Cada coluna equivale ao comprimento do maior caracter
                End If

                'Movimenta sombras horizontal e vertical para esquerda da picTexto
                shpSombraInferior.Left = picTexto.Left + AJUSTESOMBRA
                ' Both shadows follow the page so they stay on its bottom and right edges.
                shpSombraLateral.Left = picTexto.Left + picTexto.Width

                'Posiciona a coluna exibida na régua de colunas
                zzzAjustaReguaColunas(hsbHorizontal.Value + 1)

                ' The rulers take 1-based column numbers, hence the + 1 on the scroll value.
                zzzAjustaReguaCentimetrosHorizontais(hsbHorizontal.Value + 1)

                ' Stored so the next call can move by the difference from this column.
                glfColunaAnterior = parColuna
            Else
                ' Redraws from line glfPropriedadesScroll.Value * glfNrLinhasSaltar + 1, the same
                ' top line the vertical scroll uses.
                zzzMostraFolha(0, glfLinhasPolegada, (glfPropriedadesScroll.Value * glfNrLinhasSaltar) + 1, glfArquivo)
            End If

            Exit Sub
        Catch excep As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Applies a vertical scroll. In text mode the new screen is rendered from a computed top line.
    ''' In graphic mode picTexto and its rulers are moved: to the top for 0, by one step for 1, and
    ''' to a stored offset for anything larger.
    ''' </summary>
    Private Sub zzzMoveVertical(ByVal parLinhaAtual As Integer)
        Try

            If glfArquivo = 0 Then Exit Sub
            If glfTipoVisualizacao = enuTipoVisualizacao.TEXTUAL Then
                'Exibe em modo texto. No modo texto, o parLinhaAtual na verdade é página
                If parLinhaAtual > 0 Then
                    zzzMostraFolha(0, glfLinhasPolegada, (parLinhaAtual * glfNrLinhasSaltar) + 1, 0)
                Else
                    zzzMostraFolha(0, glfLinhasPolegada, 1, 0)
                End If

            Else

                ' Returning to the top puts the rulers next to the page. They are shifted up by
                ' MARGEMFOLHA only when the previous position was not below the top.
                If parLinhaAtual = 0 Then
                    'Fez click na primeira linha
                    If linhaAnterior > parLinhaAtual Then
                        picTexto.Top = 0.3
                        picLinhas.Top = picTexto.Top + picFilho1.Top
                        picCentimetroVertical.Top = picTexto.Top + picFilho1.Top
                    Else
                        picTexto.Top = 0.3
                        picLinhas.Top = (picTexto.Top + picFilho1.Top) - (MARGEMFOLHA)
                        picCentimetroVertical.Top = (picTexto.Top + picFilho1.Top) - (MARGEMFOLHA)
                    End If
                    'Posiciona a linha exibida na régua de linhas
                    zzzAjustaReguaLinhas(glfLinhasPolegada, 0)

                ElseIf parLinhaAtual = 1 Then
                    'Fez movimentação line a line ou switch a switch
                    If linhaAnterior > parLinhaAtual Then
                        'Movimentação para aima
                        'Posiciona a linha exibida na régua de linhas (glfPropriedadesScroll.Value)
                        zzzAjustaReguaLinhas(glfLinhasPolegada, glfPropriedadesScroll.Value)
                        picTexto.Top = 0
                        'Diferença usada para quando paginar para cima próxima da primeira linha
                        Dim xDiferenca As Single
                        ' The rulers are aligned with picFilho1 and grow by the offset they had,
                        ' so their bottom edge stays where it was.
                        xDiferenca = picLinhas.Top - picFilho1.Top
                        picLinhas.Top = picFilho1.Top
                        picCentimetroVertical.Top = picFilho1.Top
                        picLinhas.Height = picLinhas.Height + xDiferenca
                        picCentimetroVertical.Height = picCentimetroVertical.Height + xDiferenca
                    Else
                        'Movimentação para baixo
                        picTexto.Top = 0
                        Dim xDiferenca As Single
                        xDiferenca = picLinhas.Top - picFilho1.Top

                        picLinhas.Top = picFilho1.Top
                        picCentimetroVertical.Top = picFilho1.Top
                        picLinhas.Height = picLinhas.Height + xDiferenca
                        picCentimetroVertical.Height = picCentimetroVertical.Height + xDiferenca
                    End If
                Else
                    'Fez paginação, pois movimentou mais de 1 linha
                    'Atribui o valor da linhaTopo com o valor da linha armazenada no arquivo
                    'o array tem o índice setado para zero.
                    glfLinhaTopo = parLinhaAtual

                    ' Scrolls the page up by the accumulated height stored for that line in
                    ' glfMatrizLinhas.
                    picTexto.Top = glfMatrizLinhas(parLinhaAtual).AlturaAcumulada * -1


                    'Movimenta sombras horizontal e vertical para cima da folha
                    shpSombraInferior.Top = picTexto.Top + picTexto.Height

                    'Posiciona a linha exibida na régua de linhas
                    zzzAjustaReguaLinhas(glfLinhasPolegada, CShort(glfPropriedadesScroll.Value))

                    'Atribui uma variável de instância com a linha que está sendo visualizada
                    linhaAnterior = parLinhaAtual
                End If

                'Movimenta sombras horizontal e vertical
                shpSombraLateral.Top = picTexto.Top + AJUSTESOMBRA
                ' Runs for all three graphic cases, so the side shadow always follows the page.
                shpSombraLateral.Left = picTexto.Left + picTexto.Width

                'Controla a última linha movimentada
                linhaAnterior = parLinhaAtual
            End If

            ' The flag makes sure MARGEMFOLHA is taken from the corner only once while away from
            ' the top. This also runs in text mode.
            If Not glfDescontouMargem Then
                picCantoSupEsquerdo.Height = picCantoSupEsquerdo.Height - (MARGEMFOLHA)
                glfDescontouMargem = True
            End If

            ' At the top the margin is given back and the flag cleared. On a call where the flag
            ' was already clear, the subtraction above and this addition cancel out.
            If parLinhaAtual = 0 Then
                glfDescontouMargem = False
                picCantoSupEsquerdo.Height = picCantoSupEsquerdo.Height + (MARGEMFOLHA)
            End If

            Exit Sub
        Catch excep As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub
End Class
