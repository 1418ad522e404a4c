' Prints a range of pages of a report stored in a text file, reading it line by line and sending
' the text to the Impressora printer object. When glfArquivoConfigurado is set, lines that contain
' character code 14 act as markers that change the font, bold, overprint, page-break, barcode and
' image state, and text lines are placed at a vertical position taken from a lines-per-inch
' setting or from the font height. Otherwise each line in the range is printed in Courier New 10.
' The file line range comes from glfMatrizPaginas: NrLinhaInicial of the first page sets how many
' lines are read before printing starts, and NrLinhaFinal of the last page sets where printing
' stops. A clsProgresso window and lblProgresso show the page being printed, and cancelation is
' checked at page breaks.
Imports VBLibrary

Partial Friend Class frmVisualizacaoRelatorio
    Inherits PrilaLio.SUForm

#Region "Methods"

    ''' <summary>
    ''' A parOrientacao of zero leaves the printer orientation as it is, and parCopiaAtual is only
    ''' shown in the progress window. parPaginaFinal is clamped to the last index of
    ''' glfMatrizPaginas before any page data is read.
    ''' </summary>
    Friend Sub ImprimeRelatorio(ByVal parPaginaInicial As Integer, ByVal parPaginaFinal As Integer, ByVal parCopiaAtual As String, ByVal parNomeArquivo As String, ByVal parOrientacao As Short)
        Dim vlLendoImagem As Boolean
        Dim vlMensagem As String = ""
        Dim vlMens1 As String = ""
        Dim vlCampoAux1 As Single
        Dim vlNrFonte As Single
        Dim vlNomeFonte As String = ""
        Dim vlImprimeNegrito As Boolean
        Dim vlNegrito As Boolean
        ' Overprint buffer: after a <CR> marker, text lines are merged column by column into this
        ' string, and it is printed once in place of the current line.
        Dim vlLinha2 As String = ""

        Dim vlHandIni As Integer
        Dim vlCont As Integer
        Dim vlFimPagina As Boolean
        Dim vlNrLinha As Short
        Dim vlCoordenadaY2 As Single
        ' vlLinhasAcumuladas holds the height of blank lines dropped at the bottom of a page, so
        ' the next page can start that far down. It uses -1 to mean that one blank line has
        ' already been dropped.
        Dim vlEspaco As Single, vlLinhasAcumuladas As Single
        Dim vlEspacoAnterior As Single
        ' Set by a <CR> marker. The next text line is merged into vlLinha2 and is not printed by
        ' itself.
        Dim vlCR As Boolean
        Dim vlPaginaAtual As Integer
        Dim vlNmrLimiteLinha As Short
        ' Slot 0 is never filled by an image, so an upper bound of 0 means no BYTESIMAGEM marker
        ' has been seen yet.
        Dim ImagensDoPano() As tyfImagem
        'uEPF3-129
        Dim vlObjProgresso As New clsProgresso

        'sx61126
        Dim vlNmrLimitePagina As Integer
        ' Page-definition number read from the BYTESIMAGEM marker and passed along when an image
        ' is looked up by Id.
        Dim vlPaginaDefinicao As Integer
        Dim vlColuna As Short

        On Error GoTo ErrorHandler
        ' Prevents indexing past the end of glfMatrizPaginas when NrLinhaFinal is read for the
        ' last page.
        If parPaginaFinal > VB6ArrayMethods.UBound6(glfMatrizPaginas, 1) Then
            parPaginaFinal = VB6ArrayMethods.UBound6(glfMatrizPaginas, 1)
        End If

        If parOrientacao Then
            Impressora.Orientation = parOrientacao
        End If

        Me.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' Opens the report for sequential reading from its first byte. Each later read, skipped or
        ' printed, advances this single handle.
        vlHandIni = VB6FileMethods.FreeFile6(0)
        VB6FileMethods.FileOpen6(vlHandIni, parNomeArquivo, OpenMode.Input, OpenAccess.Read, OpenShare.Default, -1)
        VB6FileMethods.FileSeek6(vlHandIni, 1)

        ' Set before any measurement, so that TextHeight, ScaleHeight and CurrentY below all use
        ' the same unit.
        Impressora.ScaleMode = 7

        vlPaginaAtual = parPaginaInicial
        lblProgresso.Caption = "Página " & vlPaginaAtual & " de " & parPaginaFinal

        ' Resets the image list to the placeholder slot only.
        ReDim ImagensDoPano(0)

        'sx61126
        vlNmrLimitePagina = parPaginaInicial

        With vlObjProgresso
            .Titulo = "Impressão de documento"
            .Mensagem(1) = "Imprimindo em " & Impressora.DeviceName
            .Mensagem(2) = parNomeArquivo
            ' When the final page equals 32000, the " de N" total is left out.
            .Mensagem(3) = "Página " & parPaginaInicial & If(parPaginaFinal = 32000, "", " de " & parPaginaFinal)
            .Mensagem(4) = "Cópia: " & parCopiaAtual
            .MostraJanela()
        End With

        vlImprimeNegrito = False

        ' On a printer whose PrintQuality is below 300, bold lines are printed twice at the same
        ' height with FontBold off, in place of using the bold font.
        vlImprimeNegrito = Impressora.PrintQuality < 300

        If glfArquivoConfigurado Then
            vlCont = 1
            ' Skip phase: reads the lines before the first page to print. It still applies font
            ' and lines-per-inch markers so that the state is correct when printing starts, and
            ' image data lines are not counted.
            Do While vlCont <= glfMatrizPaginas(parPaginaInicial).NrLinhaInicial
                vlMens1 = VB6FileMethods.FileLineInput6(vlHandIni)
                If InStr(1, vlMens1, ChrW(14), vbTextCompare) > 0 Then
                    vlMens1 = supDesembString(vlMens1)
                    ' A marker with two code-14 characters carries a font. The loop keeps only the
                    ' text after the last "<", then puts the "<" back. For example, "<Arial><10>"
                    ' becomes "<10>", and the Mid call then takes the 2 characters between "<" and
                    ' ">", giving 10.
                    If InStr(1, vlMens1, ChrW(14) & ChrW(14), vbTextCompare) Then
                        vlMensagem = vlMens1
                        Do While InStr(vlMensagem, "<") > 0
                            vlMensagem = Mid(vlMensagem, InStr(vlMensagem, "<") + 1, VB6Methods.Len6(vlMensagem))
                            If InStr(vlMensagem, "<") <= 0 Then
                                vlMensagem = "<" & vlMensagem
                                Exit Do
                            End If
                        Loop

                        vlMensagem = Mid(vlMensagem, 2, InStr(vlMensagem, ">") - 2)
                        vlNrFonte = CShort(vlMensagem)

                        '-> Identificando o nome da fonte
                        '---> Atribuindo valores
                        vlNomeFonte = Mid(vlMens1, InStr(vlMens1, "<") + 1, InStr(vlMens1, ">") - 4)

                        '-> Associações
                        On Error Resume Next
                        Impressora.FontName = vlNomeFonte
                        ' Error 380 (invalid property value) means the printer rejected the name.
                        ' Draft and Roman printer fonts are then replaced by Courier New, and the
                        ' point size is taken from the characters per inch: 10cpi gives 12, 12cpi
                        ' gives 10, 17cpi gives 7 and 20cpi gives 6.
                        If (InStr(vlNomeFonte, "Draft") > 0 Or InStr(vlNomeFonte, "Roman") > 0) And Err.Number = 380 Then
                            If InStr(vlNomeFonte, "Draft") > 0 Then
                                vlNomeFonte = Replace(vlNomeFonte, "Draft", "Roman", 1, -1, vbTextCompare)
                            End If

                            Select Case LCase(vlNomeFonte)
                                Case LCase("Roman 10cpi")
                                    vlNrFonte = 12
                                Case LCase("Roman 12cpi")
                                    vlNrFonte = 10
                                Case LCase("Roman 17cpi")
                                    vlNrFonte = 7
                                Case LCase("Roman 20cpi")
                                    vlNrFonte = 6
                            End Select
                            vlNomeFonte = "Courier New"
                        End If
                        On Error GoTo ErrorHandler
                    ElseIf InStr(1, vlMens1, ChrW(14) & "<BYTESIMAGEM", vbTextCompare) > 0 Then
                        vlLendoImagem = True
                    ElseIf InStr(1, vlMens1, ChrW(14) & "<\BYTESIMAGEM>", vbTextCompare) > 0 Then
                        vlLendoImagem = False
                    Else
                        'tratamento linhas polegada
                        If glfLinhasPolegada = 0 And InStr(vlMens1, "1/8") > 0 Then
                            glfLinhasPolegada = 8
                        ElseIf glfLinhasPolegada = 0 And InStr(vlMens1, "1/6") > 0 Then
                            glfLinhasPolegada = 6
                        ElseIf glfLinhasPolegada = 0 And InStr(vlMens1, "1/4") > 0 Then
                            glfLinhasPolegada = 4
                        ElseIf InStr(1, vlMens1, "<CR>") > 0 And InStr(1, vlMens1, ChrW(14)) > 0 Then
                            If glfTipoVisualizacao = enuTipoVisualizacao.TEXTUAL Then
                                ' In textual visualization the counter drops by two. With the
                                ' increment at the end of the loop, the marker line and the line
                                ' merged after it together do not move the counter.
                                vlCont = vlCont - 2
                            End If
                        End If
                    End If
                End If
                ' While image data is being read, lines do not count toward the page's line
                ' number.
                If vlLendoImagem Then
                Else
                    vlCont = vlCont + 1
                End If
            Loop

            If glfLinhasPolegada = 0 Then
                ' 99 marks that no lines-per-inch marker was found, so line spacing below follows
                ' the height of the current font.
                glfLinhasPolegada = 99
            End If

            Do While Not VB6FileMethods.EOF6(vlHandIni) And vlCont <= glfMatrizPaginas(parPaginaFinal).NrLinhaFinal
' Jump target for lines that are merged or dropped. Re-entering here checks only for end of file,
' not the NrLinhaFinal limit.
rotGoToCont1:
                If VB6FileMethods.EOF6(vlHandIni) Then Exit Do
                vlMens1 = VB6FileMethods.FileLineInput6(vlHandIni)

                'Se for marca de grafico
                vlMens1 = supDesembString(vlMens1)
                If vlLendoImagem Then
                    ' An image with no Id is read from glfArquivo using this single line, and
                    ' reading ends at once. An image with an Id skips its data lines until the
                    ' closing tag, then is fetched by Id and page definition.
                    If ImagensDoPano(VB6ArrayMethods.UBound6(ImagensDoPano, 1)).Id = "" Then
                        ImagensDoPano(VB6ArrayMethods.UBound6(ImagensDoPano, 1)).Caminho = zzzBuscaImagemNoArquivo(glfArquivo, vlMens1, "", 0)
                        vlLendoImagem = False
                    End If

                    If InStr(1, vlMens1, ChrW(14) & "<\BYTESIMAGEM>", vbTextCompare) > 0 Then
                        vlLendoImagem = False
                        ImagensDoPano(VB6ArrayMethods.UBound6(ImagensDoPano, 1)).Caminho = zzzBuscaImagemNoArquivo(0, "", ImagensDoPano(VB6ArrayMethods.UBound6(ImagensDoPano, 1)).Id, vlPaginaDefinicao)
                    End If
                Else
                    vlCont = vlCont + 1

                    ' InStr returns a position, so any nonzero value makes the line a marker.
                    ' Lines with no code-14 character are printed as text in the Else branch.
                    If InStr(1, vlMens1, ChrW(14), vbTextCompare) Then
                        If InStr(1, vlMens1, ChrW(14) & ChrW(14), vbTextCompare) Then
                            vlMensagem = vlMens1
                            Do While InStr(vlMensagem, "<") > 0
                                vlMensagem = Mid(vlMensagem, InStr(vlMensagem, "<") + 1, VB6Methods.Len6(vlMensagem))
                                If InStr(vlMensagem, "<") <= 0 Then
                                    vlMensagem = "<" & vlMensagem
                                    Exit Do
                                End If
                            Loop

                            vlMensagem = Mid(vlMensagem, 2, InStr(vlMensagem, ">") - 2)
                            vlNrFonte = CShort(vlMensagem)

                            '-> Identificando o nome da fonte
                            '---> Atribuindo valores
                            vlNomeFonte = Mid(vlMens1, InStr(vlMens1, "<") + 1, InStr(vlMens1, ">") - 4)

                            On Error Resume Next
                            Impressora.FontName = vlNomeFonte
                            If (InStr(vlNomeFonte, "Draft") > 0 Or InStr(vlNomeFonte, "Roman") > 0) And Err.Number = 380 Then
                                If InStr(vlNomeFonte, "Draft") > 0 Then
                                    vlNomeFonte = Replace(vlNomeFonte, "Draft", "Roman", 1, -1, vbTextCompare)
                                End If

                                Select Case LCase(vlNomeFonte)
                                    Case LCase("Roman 10cpi")
                                        vlNrFonte = 12
                                    Case LCase("Roman 12cpi")
                                        vlNrFonte = 10
                                    Case LCase("Roman 17cpi")
                                        vlNrFonte = 7
                                    Case LCase("Roman 20cpi")
                                        vlNrFonte = 6
                                End Select
                                vlNomeFonte = "Courier New"
                            End If
                            On Error GoTo ErrorHandler
                        ElseIf InStr(vlMens1, "<CODIGODEBARRAS>") > 0 Then
                            zzzImprimeCodigoBarras(vlMens1, False)
                        ElseIf (InStr(1, vlMens1, "<N>", vbTextCompare) > 0 And InStr(1, vlMens1, "<CR>", vbTextCompare) > 0) Then
                            vlNegrito = glbImprimeNegrito
                            If glfTipoVisualizacao = enuTipoVisualizacao.TEXTUAL Then
                                vlCont = vlCont - 2
                            End If
                            If Not vlCR Then
                                vlCR = True
                            End If
                        ElseIf InStr(1, vlMens1, "<N>", vbTextCompare) > 0 Then
                            vlNegrito = glbImprimeNegrito
                        ElseIf InStr(1, vlMens1, "<CR>", vbTextCompare) > 0 Then
                            If glfTipoVisualizacao = enuTipoVisualizacao.TEXTUAL Then
                                vlCont = vlCont - 2
                            End If
                            If Not vlCR Then
                                vlCR = True
                            End If
                        ElseIf InStr(vlMens1, vbFormFeed) Then
                            vlFimPagina = True
                        ElseIf InStr(1, vlMens1, ChrW(14) & "<BYTESIMAGEM", vbTextCompare) > 0 Then
                            vlLendoImagem = True

                            ' Each BYTESIMAGEM marker adds a slot, and the attribute markers that
                            ' follow fill in the newest one.
                            ReDim Preserve ImagensDoPano(VB6ArrayMethods.UBound6(ImagensDoPano, 1) + 1)

                            If InStr(vlMens1, "ID=") > 0 Then
                                If InStr(InStr(vlMens1, "ID="), vlMens1, " ") > 0 Then
                                    ' Id is the text between "ID=" and the next space, or ">" if
                                    ' there is no space. For example, "<BYTESIMAGEM ID=12
                                    ' PAGINADEFINICAO=3>" gives Id "12" and page definition 3.
                                    ImagensDoPano(VB6ArrayMethods.UBound6(ImagensDoPano, 1)).Id = Mid(vlMens1, InStr(vlMens1, "ID=") + 3, InStr(InStr(vlMens1, "ID="), vlMens1, " ") - InStr(vlMens1, "ID=") - 3)
                                Else
                                    ImagensDoPano(VB6ArrayMethods.UBound6(ImagensDoPano, 1)).Id = Mid(vlMens1, InStr(vlMens1, "ID=") + 3, InStr(InStr(vlMens1, "ID="), vlMens1, ">") - InStr(vlMens1, "ID=") - 3)
                                End If
                            End If

                            'sx61126
                            If InStr(vlMens1, "PAGINADEFINICAO=") > 0 Then
                                If InStr(InStr(vlMens1, "PAGINADEFINICAO="), vlMens1, " ") > 0 Then
                                    vlPaginaDefinicao = Mid(vlMens1, InStr(vlMens1, "PAGINADEFINICAO=") + VB6Methods.Len6("PAGINADEFINICAO="), InStr(InStr(vlMens1, "PAGINADEFINICAO="), vlMens1, " ") - InStr(vlMens1, "PAGINADEFINICAO=") - VB6Methods.Len6("PAGINADEFINICAO="))
                                Else
                                    vlPaginaDefinicao = Mid(vlMens1, InStr(vlMens1, "PAGINADEFINICAO=") + VB6Methods.Len6("PAGINADEFINICAO="), InStr(InStr(vlMens1, "PAGINADEFINICAO="), vlMens1, ">") - InStr(vlMens1, "PAGINADEFINICAO=") - VB6Methods.Len6("PAGINADEFINICAO="))
                                End If
                            End If
                        ElseIf InStr(1, vlMens1, ChrW(14) & "<COORDENADAXIMAGEM>", vbTextCompare) > 0 Then
                            ' Position and size markers that come before any image marker set the
                            ' background glfPanoFundo. Later ones go to the newest image.
                            If VB6ArrayMethods.UBound6(ImagensDoPano, 1) = 0 Then
                                glfPanoFundo.CoordenadaX = Mid(vlMens1, InStr(vlMens1, ">") + 1, VB6Methods.Len6(vlMens1))
                            Else
                                ImagensDoPano(VB6ArrayMethods.UBound6(ImagensDoPano, 1)).CoordenadaX = Mid(vlMens1, InStr(vlMens1, ">") + 1, VB6Methods.Len6(vlMens1))
                            End If
                        ElseIf InStr(1, vlMens1, ChrW(14) & "<COORDENADAYIMAGEM>", vbTextCompare) > 0 Then
                            If VB6ArrayMethods.UBound6(ImagensDoPano, 1) = 0 Then
                                glfPanoFundo.CoordenadaY = Mid(vlMens1, InStr(vlMens1, ">") + 1, VB6Methods.Len6(vlMens1))
                            Else
                                ImagensDoPano(VB6ArrayMethods.UBound6(ImagensDoPano, 1)).CoordenadaY = Mid(vlMens1, InStr(vlMens1, ">") + 1, VB6Methods.Len6(vlMens1))
                            End If
                        ElseIf InStr(1, vlMens1, ChrW(14) & "<COMPRIMENTOIMAGEM>", vbTextCompare) > 0 Then
                            If VB6ArrayMethods.UBound6(ImagensDoPano, 1) = 0 Then
                                glfPanoFundo.Comprimento = Mid(vlMens1, InStr(vlMens1, ">") + 1, VB6Methods.Len6(vlMens1))
                            Else
                                ImagensDoPano(VB6ArrayMethods.UBound6(ImagensDoPano, 1)).Comprimento = Mid(vlMens1, InStr(vlMens1, ">") + 1, VB6Methods.Len6(vlMens1))
                            End If
                        ElseIf InStr(1, vlMens1, ChrW(14) & "<ALTURAIMAGEM>", vbTextCompare) > 0 Then
                            If VB6ArrayMethods.UBound6(ImagensDoPano, 1) = 0 Then
                                glfPanoFundo.Altura = Mid(vlMens1, InStr(vlMens1, ">") + 1, VB6Methods.Len6(vlMens1))
                            Else
                                ImagensDoPano(VB6ArrayMethods.UBound6(ImagensDoPano, 1)).Altura = Mid(vlMens1, InStr(vlMens1, ">") + 1, VB6Methods.Len6(vlMens1))
                            End If

                            ' ALTURAIMAGEM is the last attribute checked. Once its value is
                            ' stored, the image is painted, unless image data is still being read.
                            If Not vlLendoImagem Then
                                zzzPintaImagem(ImagensDoPano(VB6ArrayMethods.UBound6(ImagensDoPano, 1)), 1, 0)
                            End If
                        End If
                    Else
                        '-> Faz a impressão
                        'Faz associação do tipo de fonte com objeto selecionado
                        On Error Resume Next
                        ' A rejected name switches later lines to Courier New. The size and bold
                        ' state are applied to each text line just before it is placed.
                        Impressora.FontName = vlNomeFonte
                        If Err.Number = 380 Then
                            vlNomeFonte = "Courier New"
                        End If
                        On Error GoTo ErrorHandler

                        Impressora.FontSize = vlNrFonte
                        Impressora.FontBold = vlNegrito

                        vlNrLinha = vlNrLinha + 1
                        ' The height of "F" in the current font gives the line step when there is
                        ' no lines-per-inch setting, and it is also used for the bottom-of-page
                        ' test.
                        vlCampoAux1 = Impressora.TextHeight("F")

                        If glfLinhasPolegada = 99 Then
                            vlEspaco = vlCampoAux1
                            If vlCR = True Then
                                vlCR = False
                                If VB6Methods.Len6(vlLinha2) > VB6Methods.Len6(vlMens1) Then
                                    vlNmrLimiteLinha = VB6Methods.Len6(vlLinha2)
                                Else
                                    vlNmrLimiteLinha = VB6Methods.Len6(vlMens1)
                                End If
                                ' Spaces in the buffer take the character at the same column of
                                ' the new line, and columns past the buffer's end are appended.
                                ' For example, "AB  E" merged with "   CD" gives "AB CE".
                                For vlColuna = 1 To vlNmrLimiteLinha
                                    If Mid(vlLinha2, vlColuna, 1) = " " Then
                                        Mid$(vlLinha2, vlColuna, 1) = Mid(vlMens1, vlColuna, 1)
                                    ElseIf Mid(vlLinha2, vlColuna, 1) = "" Then
                                        vlLinha2 = vlLinha2 & Mid(vlMens1, vlColuna, 1)
                                    End If
                                Next
                                ' The merged line is not printed. Another line is read and placed
                                ' with the buffer.
                                GoTo rotGoToCont1

                            Else
                                If vlLinha2 <> "" Then
                                    If VB6Methods.Len6(vlLinha2) > VB6Methods.Len6(vlMens1) Then
                                        vlNmrLimiteLinha = VB6Methods.Len6(vlLinha2)
                                    Else
                                        vlNmrLimiteLinha = VB6Methods.Len6(vlMens1)
                                    End If
                                    For vlColuna = 1 To vlNmrLimiteLinha
                                        If Mid(vlLinha2, vlColuna, 1) = " " Then
                                            Mid$(vlLinha2, vlColuna, 1) = Mid(vlMens1, vlColuna, 1)
                                        ElseIf Mid(vlLinha2, vlColuna, 1) = "" Then
                                            vlLinha2 = vlLinha2 & Mid(vlMens1, vlColuna, 1)
                                        End If
                                    Next
                                End If

                                If vlNrLinha > 1 Then
                                    ' Moves down by the previous line's font height, so a line in
                                    ' a large font pushes the next line further down. The first
                                    ' line of a page stays where it is.
                                    vlCoordenadaY2 = vlCoordenadaY2 + If(vlEspacoAnterior > 0, vlEspacoAnterior, vlEspaco)
                                End If
                            End If
                        Else
                            If glfZoom = enuZoom.ZoomLarguraPagina Then
                                vlEspaco = (POLEGADA / glfLinhasPolegada)
                            Else
                                vlEspaco = (POLEGADA / glfLinhasPolegada) * glfZoom
                            End If
                            If vlCR = True Then
                                vlCR = False
                                If VB6Methods.Len6(vlLinha2) > VB6Methods.Len6(vlMens1) Then
                                    vlNmrLimiteLinha = VB6Methods.Len6(vlLinha2)
                                Else
                                    vlNmrLimiteLinha = VB6Methods.Len6(vlMens1)
                                End If
                                For vlColuna = 1 To vlNmrLimiteLinha
                                    If Mid(vlLinha2, vlColuna, 1) = " " Then
                                        Mid$(vlLinha2, vlColuna, 1) = Mid(vlMens1, vlColuna, 1)
                                    ElseIf Mid(vlLinha2, vlColuna, 1) = "" Then
                                        vlLinha2 = vlLinha2 & Mid(vlMens1, vlColuna, 1)
                                    End If
                                Next
                                ' Keeps the overprinted line from taking a slot of its own, so it
                                ' shares the vertical position of the line it is merged with.
                                vlNrLinha = vlNrLinha - 1
                                GoTo rotGoToCont1

                            Else
                                If vlLinha2 <> "" Then
                                    If VB6Methods.Len6(vlLinha2) > VB6Methods.Len6(vlMens1) Then
                                        vlNmrLimiteLinha = VB6Methods.Len6(vlLinha2)
                                    Else
                                        vlNmrLimiteLinha = VB6Methods.Len6(vlMens1)
                                    End If
                                    For vlColuna = 1 To vlNmrLimiteLinha
                                        If Mid(vlLinha2, vlColuna, 1) = " " Then
                                            Mid$(vlLinha2, vlColuna, 1) = Mid(vlMens1, vlColuna, 1)
                                        ElseIf Mid(vlLinha2, vlColuna, 1) = "" Then
                                            vlLinha2 = vlLinha2 & Mid(vlMens1, vlColuna, 1)
                                        End If
                                    Next
                                End If
                            End If

                            vlCoordenadaY2 = (vlNrLinha - 1) * vlEspaco

                        End If

                        Impressora.CurrentY = vlCoordenadaY2

                        'sx61126
                        If vlFimPagina Then
                            vlFimPagina = False
                            ' Form-feed break. The current line prints at the top, and
                            ' vlCoordenadaY2 is preset so that the next line lands one step below
                            ' it in either spacing mode.
                            Impressora.NewPage()

                            'sx61126
                            vlNmrLimitePagina = vlNmrLimitePagina + 1
                            With vlObjProgresso
                                .Mensagem(3) = "Página " & vlNmrLimitePagina & If(vlNmrLimitePagina = 32000, "", " de " & parPaginaFinal)
                            End With

                            Impressora.CurrentY = 0
                            vlCoordenadaY2 = vlEspaco
                            If glfLinhasPolegada = 99 Then
                                vlNrLinha = 0
                            Else
                                vlNrLinha = 1
                            End If

                            vlPaginaAtual = vlPaginaAtual + 1
                            ' The label total comes from mskPaginaFinal, while the progress window
                            ' uses parPaginaFinal.
                            lblProgresso.Caption = "Página " & vlPaginaAtual & " de " & mskPaginaFinal.Text
                            VB6Methods.DoEvents6()

                            ' Cancelation is checked only at page breaks. Leaving the loop still
                            ' ends the document and closes the file below.
                            If glfCancelar Or vlObjProgresso.Cancelado Then
                                Exit Do
                            End If
                        End If

                        ' The line would go past the bottom of the page. Blank lines here are
                        ' dropped: the first one only sets the -1 flag, and later ones add their
                        ' height to carry over to the next page.
                        If Impressora.CurrentY + vlCampoAux1 > Impressora.ScaleHeight Then
                            'uEPF3-129
                            If VB6Methods.Len6(vlLinha2) = 0 And VB6Methods.Len6(vlMens1) = 0 Then
                                If vlLinhasAcumuladas = 0 Then
                                    vlLinhasAcumuladas = -1
                                    GoTo rotGoToCont1
                                End If

                                If vlLinhasAcumuladas = -1 Then
                                    vlLinhasAcumuladas = 0
                                End If

                                vlLinhasAcumuladas = vlLinhasAcumuladas + vlCampoAux1
                                GoTo rotGoToCont1
                            End If

                            Impressora.NewPage()

                            ' A page started by overflow begins at the top, or lower by the height
                            ' of the blank lines dropped before the break.
                            If vlLinhasAcumuladas <= 0 Then
                                Impressora.CurrentY = 0
                                vlCoordenadaY2 = 0
                            Else
                                Impressora.CurrentY = vlLinhasAcumuladas
                                vlCoordenadaY2 = vlLinhasAcumuladas
                            End If

                            vlLinhasAcumuladas = 0
                            vlNrLinha = 1
                            'uEPF3-129
                            vlPaginaAtual = vlPaginaAtual + 1
                            lblProgresso.Caption = "Página " & vlPaginaAtual & " de " & mskPaginaFinal.Text
                            VB6Methods.DoEvents6()

                            If glfCancelar Or vlObjProgresso.Cancelado Then
                                Exit Do
                            End If
                        End If

                        ' A pending merge buffer is printed in place of the current line and then
                        ' emptied. An empty result prints a single space, so Imprime is never
                        ' given an empty string.
                        If vlLinha2 <> "" Then
                            If VB6Methods.Len6(RTrim$(vlLinha2)) > 0 Then
                                If vlNegrito And vlImprimeNegrito Then
                                    Impressora.FontBold = False
                                    ' Saves the height so that the second pass prints over the
                                    ' first one.
                                    vlCoordenadaY2 = Impressora.CurrentY
                                    Impressora.Imprime(RTrim$(vlLinha2), True)
                                    Impressora.CurrentY = vlCoordenadaY2
                                    Impressora.Imprime(RTrim$(vlLinha2), True)
                                Else
                                    Impressora.Imprime(RTrim$(vlLinha2), True)
                                End If
                            Else
                                Impressora.Imprime(Space$(1), True)
                            End If

                            vlLinha2 = ""
                        ElseIf VB6Methods.Len6(RTrim$(vlMens1)) > 0 Then
                            If vlNegrito And vlImprimeNegrito Then
                                Impressora.FontBold = False
                                vlCoordenadaY2 = Impressora.CurrentY
                                Impressora.Imprime(RTrim$(vlMens1), True)
                                Impressora.CurrentY = vlCoordenadaY2
                                Impressora.Imprime(RTrim$(vlMens1), True)
                            Else
                                Impressora.Imprime(RTrim$(vlMens1), True)
                            End If
                        Else
                            Impressora.Imprime(Space$(1), True)
                        End If

                        If vlNegrito Then
                            vlNegrito = False
                        End If

                        vlEspacoAnterior = vlEspaco
                    End If
                End If
            Loop

            ' Ends the print job in the marker-driven branch, including after a cancelation.
            Impressora.EndDoc()
        Else
            ' Plain file: fixed font with no markers. The last line read while skipping, the one
            ' at NrLinhaInicial, is printed first, and each line after it is decoded,
            ' right-trimmed and printed.
            Impressora.FontName = "Courier New"
            Impressora.FontSize = 10
            vlCont = 1
            Do While vlCont <= glfMatrizPaginas(parPaginaInicial).NrLinhaInicial
                vlMens1 = VB6FileMethods.FileLineInput6(vlHandIni)
                vlCont = vlCont + 1
            Loop

            If VB6Methods.Len6(RTrim$(vlMens1)) > 0 Then
                Impressora.Imprime(RTrim$(vlMens1), True)
            Else
                Impressora.Imprime(Space$(1), True)
            End If

            Do While Not VB6FileMethods.EOF6(vlHandIni) And vlCont <= glfMatrizPaginas(parPaginaFinal).NrLinhaFinal
                vlMens1 = VB6FileMethods.FileLineInput6(vlHandIni)
                vlCont = vlCont + 1

                vlMens1 = RTrim$(supDesembString(vlMens1))
                If vlMens1 = "" Then
                    vlMens1 = Space$(1)
                End If
                Impressora.Imprime(vlMens1, True)
            Loop

            Impressora.EndDoc()
        End If

        VB6FileMethods.FileClose6(vlHandIni)

        ' The message appears only when the progress window was canceled, not when glfCancelar
        ' alone stopped the loop.
        If vlObjProgresso.Cancelado Then
            glfRelatorioCancelado = True
            supSMsgBox("A impressão do relatório foi cancelada.", vbInformation)
        End If

        vlObjProgresso.EscondeJanela()
        vlObjProgresso = Nothing


        Exit Sub

ErrorHandler:
        ' Any runtime error closes the file, hides the progress window, restores the arrow pointer
        ' and reports the failure. The On Error Resume Next keeps a failure while hiding the
        ' window from raising a second error.
        VB6FileMethods.FileClose6(vlHandIni)
        On Error Resume Next
        vlObjProgresso.EscondeJanela()
        On Error GoTo 0
        Me.MousePointer = VBRUN.MousePointerConstants.vbArrow
        supSMsgBox("Não foi possível efetuar a impressão. A operação foi cancelada pelo usuário ou ocorreu algum problema técnico na impressora.", vbExclamation)
    End Sub

#End Region
End Class
