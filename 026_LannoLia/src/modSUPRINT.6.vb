' Sends report output either straight to the Impressora printer object or, when a report file
' number is open, as Chr(14)-prefixed tag lines written into that file. supImprimeLinha is the
' central line writer: it merges overprinted lines and defers each form feed until the next line
' arrives, so the footer from supImprimeRodape and a trailing ruler land on the page they belong
' to; then it hands each line to supImpressao. The barcode and image routines either draw in
' millimeters on the printer, restoring its font, scale and position afterwards, or write tagged
' records. supImprimeTrueGrid drives a whole report from a grid: it loads report parameters, fills
' the shared glbColunas descriptions, prints the headers, and emits one detail line per grid row.
' Errors go through supTrataErro, except in supImprimeRodape, which marks the report as cancelled
' instead.
Imports VBLibrary.ADODBX
Imports VBLibrary.Vb6File
Imports VBLibrary.VB6Controls
Imports VBLibrary.VB6Database
Imports VBLibrary.VB6VariantType
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6FileMethods
Imports VBLibrary.VB6VariantMethods
Imports VBLibrary.VB6ArrayMethods
Imports LannoLia.modTALMERIA
Imports LannoLia.modGenericas
Imports LannoLia.frmImpressaoSUMov
Imports LannoLia.modEDI
Imports VBLibrary.VB6Forms
Imports VBLibrary.VB6Menus
Imports LannoLia.modTrataIDDetalheXML
Imports VBLibrary.VB6Timer




Partial Public Module modSUPRINT


#Region "Scope Public"
#End Region

#Region "Scope Private"
#End Region
    ''' <summary>
    ''' Module-level fx; supImprimeLinha declares its own Static fx, which hides this one inside
    ''' that method.
    ''' </summary>
    Private fx As String
#Region "Métodos/Funções Privados"

#End Region

#Region "Métodos/Funções Públicos"
    ''' <summary>
    ''' Prints a barcode at a position given in millimeters. When glfNumeroFile is 0 it draws on the
    ''' printer directly; otherwise it writes a CODIGODEBARRAS tag line carrying the code, position,
    ''' font size and barcode type through supImprimeLinha.
    ''' </summary>
    Public Sub supImprimeCodigoBarras(ByVal parCodigo As String, ByVal parPosicaoXMilimetros As Double,
                                          ByVal parPosicaoYMilimetros As Double, ByVal parCodigoBarras As enuCodigoBarras,
                                          ByVal parTamanhoFonte As Single)

        Dim objCodigoBarras As New clsCodigoBarras
        Dim cxInicial As Double
        Dim cyInicial As Double
        Dim inScaleMode As Short
        Dim fontName As String = ""
        Dim fontSize As Single
        Dim linhaTrabalho As String = ""

        Try
            ' Printer path: the scale mode, font and current position are saved first and restored
            ' after printing, so the caller's text flow continues where it was.
            If glfNumeroFile = 0 Then
                inScaleMode = Impressora.ScaleMode
                fontName = Impressora.FontName
                fontSize = Impressora.FontSize

                cxInicial = Impressora.CurrentX
                cyInicial = Impressora.CurrentY
                Impressora.ScaleMode = VBRUN.ScaleModeConstants.vbMillimeters
                ' Code128 uses its own font; every other barcode type shares FONTE_CODIGO_BARRAS.
                Impressora.FontName = If(parCodigoBarras = enuCodigoBarras.enuCode128, FONTE_CODIGO_BARRAS_128M, FONTE_CODIGO_BARRAS)
                Impressora.FontSize = parTamanhoFonte
                Impressora.CurrentX = parPosicaoXMilimetros
                Impressora.CurrentY = parPosicaoYMilimetros
                objCodigoBarras.CodigoBarras = parCodigoBarras
                ' RetornaCodigo turns the raw code into the text that the chosen barcode font
                ' renders, based on the CodigoBarras type set just above.
                Impressora.Imprime(objCodigoBarras.RetornaCodigo(parCodigo), True)
                Impressora.ScaleMode = inScaleMode
                Impressora.FontName = fontName
                Impressora.FontSize = fontSize
                Impressora.CurrentX = cxInicial
                Impressora.CurrentY = cyInicial
            Else
                linhaTrabalho = Chr(14) & "<CODIGODEBARRAS>"

                linhaTrabalho = linhaTrabalho & "<CODIGO=" & parCodigo & ">"
                linhaTrabalho = linhaTrabalho & "<POSICAOX=" & parPosicaoXMilimetros & ">"
                linhaTrabalho = linhaTrabalho & "<POSICAOY=" & parPosicaoYMilimetros & ">"
                linhaTrabalho = linhaTrabalho & "<TAMANHOFONTE=" & parTamanhoFonte & ">"
                linhaTrabalho = linhaTrabalho & "<CODIGOBARRAS=" & parCodigoBarras & ">"
                ' supImprimeLinha takes its argument ByRef, so the local copy shields the caller
                ' from any rewrite done there.
                supImprimeLinha(linhaTrabalho, "")
            End If
        Catch objException As Exception
            ' When supTrataErro returns True, execution breaks into the debugger at Stop.
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub

    Public Function supImprimeFigura(ByVal parPicture As VB6PictureBox, ByVal parX As Double, ByVal parY As Double, ByVal parComprimento As Double, ByVal parAltura As Double, Optional parImprimeIDTag As Boolean = False) As Boolean
        ' Converts the Double coordinates to Single and passes the picture's Tag as the image ID
        ' only when parImprimeIDTag is set; the page definition is always 0 here.
        supImprimeFigura = supImprimeFiguraComID(parPicture, CSng(parX), CSng(parY), CSng(parComprimento), CSng(parAltura), If(parImprimeIDTag, parPicture.Tag, ""), 0)

    End Function

    ''' <summary>
    ''' Always paints straight onto the printer in millimeters, ignoring the report output mode, and
    ''' puts the scale mode and current position back afterwards. Returns False only when an
    ''' exception was handled.
    ''' </summary>
    Public Function supImprimeFiguraAnterior(ByVal parPicture As VB6PictureBox, ByVal parX As Single, ByVal parY As Single, ByVal parComprimento As Single, ByVal parAltura As Single) As Boolean
        Dim inCurrentX As Single
        Dim inCurrentY As Single
        Dim scaleMode As Short

        Try
            inCurrentX = Impressora.CurrentX
            inCurrentY = Impressora.CurrentY
            scaleMode = Impressora.ScaleMode
            Impressora.ScaleMode = VBRUN.ScaleModeConstants.vbMillimeters
            Impressora.PaintPicture(parPicture.Picture, parX, parY, parComprimento, parAltura)
            Impressora.ScaleMode = scaleMode
            Impressora.CurrentX = inCurrentX
            Impressora.CurrentY = inCurrentY
            supImprimeFiguraAnterior = True
        Catch objException As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
            supImprimeFiguraAnterior = False
        End Try
    End Function

    ''' <summary>
    ''' Places an image in the report. In PCL printing mode nothing is drawn and True is returned.
    ''' For output modes 2 and 4 the image goes into the report file as tagged records; any other
    ''' mode paints it on the printer.
    ''' </summary>
    Public Function supImprimeFiguraComID(ByVal parPicture As VB6PictureBox, ByVal parX As Single, ByVal parY As Single, ByVal parComprimento As Single, ByVal parAltura As Single, ByVal parID As String, ByVal parPaginaDefinicao As Integer) As Boolean
        Dim inCurrentX As Single
        Dim inCurrentY As Single
        Dim scaleMode As Short

        Try

            If glbImprimeRelatorioPCL Then
                Return True
            End If


            ' The image content comes from the picture's Tag, not from its Picture; with an empty
            ' Tag nothing is written and the call still reports success.
            If glfParametrosRelatorio.inSaidaRelatorio = 2 Or glfParametrosRelatorio.inSaidaRelatorio = 4 Then
                ''Imagem da Logo
                If Trim(CStr(parPicture.Tag)) = "" Then
                    Return True
                End If

                ' The image bytes are written first, followed by four tag lines for X, Y, width
                ' and height, in that order.
                zzzImprimeBytesFigura(CStr(parPicture.Tag), parID, parPaginaDefinicao)
                zzzPrint(glfNumeroFile, Chr(14) & "<COORDENADAXIMAGEM>" & parX)
                zzzPrint(glfNumeroFile, Chr(14) & "<COORDENADAYIMAGEM>" & parY)

                zzzPrint(glfNumeroFile, Chr(14) & "<COMPRIMENTOIMAGEM>" & parComprimento)
                zzzPrint(glfNumeroFile, Chr(14) & "<ALTURAIMAGEM>" & parAltura)


            Else

                ' Same save, paint and restore sequence as supImprimeFiguraAnterior, so the
                ' printer's current position is unchanged after the image.
                inCurrentX = Impressora.CurrentX
                inCurrentY = Impressora.CurrentY
                scaleMode = Impressora.ScaleMode
                Impressora.ScaleMode = VBRUN.ScaleModeConstants.vbMillimeters
                Impressora.PaintPicture(parPicture.Picture, parX, parY, parComprimento, parAltura)
                Impressora.ScaleMode = scaleMode
                Impressora.CurrentX = inCurrentX
                Impressora.CurrentY = inCurrentY

            End If
            Return True
        Catch objException As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Central line output. It merges lines printed over each other, defers form feeds, and passes
    ''' every line that is kept to supImpressao. parLinhaTrabalho is ByRef and may come back
    ''' rewritten as 132 spaces.
    ''' </summary>
    Public Sub supImprimeLinha(ByRef parLinhaTrabalho As String, Optional parParametrosImpressao As String = "")
        Dim linhaTrabalho As String = ""
        Dim inPrimeiraPassada As Short
        ' Static, so the pending merged line survives between calls until a call without
        ' VOLTA_INICIO_LINHA flushes it.
        Static fx As String

        Try

            ' Composition is skipped in bold mode or when glbNuncaFazComposicao is set, and lines
            ' then go out unmerged.
            If Not glbImprimeNegrito And Not glbNuncaFazComposicao Then
                ' First line of an overprint: it is stored in fx, the caller's line is blanked,
                ' and nothing is printed yet.
                If supInStr(parParametrosImpressao, VOLTA_INICIO_LINHA) And fx = "" Then
                    fx = parLinhaTrabalho
                    parLinhaTrabalho = Space(132)
                    Exit Sub
                End If

                If supInStr(parParametrosImpressao, VOLTA_INICIO_LINHA) Or fx <> "" Then
                    ' Overlays every non-space character of the new line onto fx. For example, fx
                    ' "AB  " with the line "  CD" becomes "ABCD".
                    For i As Short = 1 To Len6(fx)
                        If Mid(parLinhaTrabalho, i, 1) <> " " Then
                            Mid(fx, i, 1) = Mid(parLinhaTrabalho, i, 1)
                        End If
                    Next i

                    ' The part of a longer new line that reaches past fx is appended unchanged.
                    ' For example, fx "AB" with "  CDE" gives "AB" plus "CDE", which is "ABCDE".
                    If Len6(fx) < Len6(parLinhaTrabalho) Then
                        fx = fx & Right(parLinhaTrabalho, Len6(parLinhaTrabalho) - Len6(fx))
                    End If

                    ' While VOLTA_INICIO_LINHA keeps coming, lines keep accumulating in fx; the
                    ' first call without it prints the merged result and clears fx.
                    If supInStr(parParametrosImpressao, VOLTA_INICIO_LINHA) Then
                        Exit Sub
                    Else
                        parLinhaTrabalho = fx
                        fx = ""
                    End If
                End If
            End If

            ' A form feed is not sent here. The footer is printed once per page, guarded by
            ' glbSaltouPagina, and glfFimPagina makes the next line emit the actual Chr(12).
            If parLinhaTrabalho = Chr6(12S) Then
                If Not glbSaltouPagina Then
                    supImprimeRodape(glfNumeroFile)
                    glbSaltouPagina = -1
                    glfFimPagina = True
                End If
                Exit Sub
            End If

            ' -1 means the current line will be printed; setting it to 0 suppresses it after a
            ' deferred page break.
            inPrimeiraPassada = -1

            If glfFimPagina Then
                glfFimPagina = False

                ' When glfRetiraLinhaBranco is on, a blank line that would open the new page is
                ' dropped.
                If Trim(parLinhaTrabalho) = "" And glfRetiraLinhaBranco Then
                    parLinhaTrabalho = Space(132)
                    inPrimeiraPassada = 0
                End If

                ' A line equal to the ruler glfTracos is printed before the form feed, so it
                ' closes the old page, and it is not repeated on the new one.
                If parLinhaTrabalho = glfTracos And glfTracos <> "" Then
                    glbErro = supImpressao(parLinhaTrabalho, glfNumeroFile, "")
                    inPrimeiraPassada = 0
                End If

                ' glbNumeroLinha is reset to -1000 before the form feed is passed to supImpressao.
                glbNumeroLinha = -1000
                linhaTrabalho = Chr(12)
                glbErro = supImpressao(linhaTrabalho, glfNumeroFile, "")
            End If

            If inPrimeiraPassada <> 0 Then
                ' The return value of supImpressao becomes glfFimPagina, which is how a full page
                ' triggers the deferred form feed on the next call.
                glfFimPagina = supImpressao(parLinhaTrabalho, glfNumeroFile, parParametrosImpressao)
            End If
        Catch objException As Exception


            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Pads the page with blank lines up to glfLinhasPorPagina, then prints the footer text.
    ''' glbNumeroLinha itself is the loop counter, so it ends at glfLinhasPorPagina + 1; if it is
    ''' already past that, only the single extra blank line is added.
    ''' </summary>
    Public Sub supImprimeRodape(ByVal parNumeroFile As Short)
        Dim hPrintBoldWas As Boolean
        Dim linhaTrabalho As String = ""

        Try


            If glfImprimeRodape Then
                For glbNumeroLinha = glbNumeroLinha To glfLinhasPorPagina
                    zzzImprimeLinhaBranco(parNumeroFile)
                Next
                zzzImprimeLinhaBranco(parNumeroFile)

                linhaTrabalho = supGeraLinhaRodape(glbInicioImpressao)
                ' The footer is shifted right by glbMargemEsquerda spaces and passed through
                ' accent conversion before it is output.
                linhaTrabalho = Space(glbMargemEsquerda) + supConverteAcento(linhaTrabalho)

                If parNumeroFile = 0 Then
                    ' In bold mode the footer is printed bold and the printer's previous bold
                    ' setting is restored afterwards.
                    If glbImprimeNegrito Then
                        hPrintBoldWas = Impressora.FontBold
                        Impressora.FontBold = True
                        Impressora.Imprime(linhaTrabalho, True)
                        Impressora.FontBold = hPrintBoldWas
                    Else
                        Impressora.Imprime(linhaTrabalho, True)
                    End If
                Else
                    ' File output wraps the footer text in Chr(14) tag lines: <I>, then <N>, then
                    ' the text, then <I> again.
                    zzzPrint(parNumeroFile, Chr(14) & "<I>")
                    zzzPrint(parNumeroFile, Chr(14) & "<N>")
                    zzzPrint(parNumeroFile, linhaTrabalho)
                    zzzPrint(parNumeroFile, Chr(14) & "<I>")
                End If
            End If

            ' With duplex printing on a fixed back page, the back-side macro is appended as a PCL
            ' tag line after each footer.
            If glfImpressaoFrenteVerso.Habilitada And glfImpressaoFrenteVerso.VersoFixo Then
                FilePrintLine6(parNumeroFile, Chr(14) & "<PCL>" & glfImpressaoFrenteVerso.MacroVerso)
            End If
        Catch objException As Exception
            ' Any failure here cancels the report through glbRelatorioCancelado instead of calling
            ' supTrataErro.
            glbRelatorioCancelado = True
        End Try
    End Sub


    ''' <summary>
    ''' Prints a grid as a report. It exits early when the grid has no rows or when the report
    ''' parameters fail to load. The grid's current ReferenceRow is saved in referenceRow and set
    ''' back after the rows are printed.
    ''' </summary>
    Public Sub supImprimeTrueGrid(ByVal parTrueGrid As PrilaLio.ISUGrid, ByVal parNumeroRelatorio As Short, ByVal parParametros As String)
        Dim objColuna As clsColunas
        Dim inColuna As Short
        Dim inI As Short
        Dim objConfiguracaoRelatorio As clsConfiguracaoRelatorio = Nothing
        Dim inOrientacaoRelatorio As Integer = 0
        Dim referenceRow As Integer = parTrueGrid.ReferenceRow

        Try

            glbRelatorioCancelado = False

            If parTrueGrid.Rows = 0 Then
                Exit Sub
            End If

            glfFontName = ""
            glfFontSize = 0
            glfParametrosRelatorio.inGrade = "S"

            If Not supLeParametrosRelatorio(parNumeroRelatorio) Then
                Exit Sub
            End If

            glfParametrosRelatorio.inTrueGrid = "S"
            glfParametrosRelatorio.nrColunasLinha = parTrueGrid.Columns


            'somente ira verificar para desktop
            If Not supAmbienteDesktop() Then
                If inOrientacaoRelatorio = 0 Then
                    inOrientacaoRelatorio = supOrientacaoRelatorio()
                End If
                supMostraProgresso("Processando a impressão.", "Aguarde.")

                objConfiguracaoRelatorio = New clsConfiguracaoRelatorio()
                objConfiguracaoRelatorio.CodigoRelatorio = parNumeroRelatorio
                objConfiguracaoRelatorio.NomeArquivo = "rel-" & supGeraGUID() & ".pdf"
                objConfiguracaoRelatorio.EnderecoArquivo = supGetTempPath()
                objConfiguracaoRelatorio.SaidaPadrao = enuTipoSaidaImpressao.suImpressoraPDF
                objConfiguracaoRelatorio.Orientacao = inOrientacaoRelatorio
            End If

            ' A configuration object exists only in the non-desktop case, and it selects the
            ' silent initialization.
            If objConfiguracaoRelatorio Is Nothing Then
                If Not supInicializaAmbiente(parNumeroRelatorio, parParametros) Then
                    Exit Sub
                End If
            Else
                'inicializa o modo silencioso do relatorio
                If Not supInicializaAmbienteSilencioso(parNumeroRelatorio, parParametros, objConfiguracaoRelatorio) Then
                    Exit Sub
                End If
            End If

            For inColuna = 1 To parTrueGrid.Columns
                objColuna = glbColunas(inColuna)
                objColuna.dsTitulo = parTrueGrid.Column(inColuna).Header
                ' The low two style bits give the data alignment. The 0x30 bits give the title
                ' alignment: 0x10 becomes 0, 0x20 becomes 1, 0x30 becomes 2, and anything else
                ' copies the data alignment. For example, style &H12 gives data alignment 2 and
                ' title alignment 0.
                objColuna.inAlinhaDados = parTrueGrid.ColumnStyle(inColuna) And &H3
                objColuna.dsMascaraColuna = ""


                objColuna.inVisivel = If(parTrueGrid.ColumnVisible(inColuna), "S", "N")
                Select Case parTrueGrid.ColumnStyle(inColuna) And &H30
                    Case &H10
                        objColuna.inAlinhaTitulo = 0
                    Case &H20
                        objColuna.inAlinhaTitulo = 1
                    Case &H30
                        objColuna.inAlinhaTitulo = 2
                    Case Else

                        objColuna.inAlinhaTitulo = objColuna.inAlinhaDados
                End Select
                ' Hidden columns get width 0, which the row loop treats as skip. Each visible
                ' width is added to glfTamanhoLinhaDetalhe, plus 1 per column when
                ' glfLinhasNaPrinter is set.
                If Not parTrueGrid.ColumnVisible(inColuna) Then
                    objColuna.nrTamanhoColuna = 0
                Else
                    objColuna.nrTamanhoColuna = parTrueGrid.ColumnWidth(inColuna)
                    glfTamanhoLinhaDetalhe = glfTamanhoLinhaDetalhe + objColuna.nrTamanhoColuna
                    If glfLinhasNaPrinter Then glfTamanhoLinhaDetalhe = glfTamanhoLinhaDetalhe + 1
                End If

                ' The VList properties refer to the column selected in VListColumn, so it must be
                ' set before VListStyle is read. Bit 0x10 there marks a column whose values are
                ' translated through the list.
                parTrueGrid.VListColumn = inColuna
                objColuna.inTranslateCol = If((parTrueGrid.VListStyle And &H10) <> 0, "S", "N")
            Next inColuna


            Call supParametrosColunas(parNumeroRelatorio)

            ' The ruler is as wide as the detail line, with corners. For a width of 20 it is "+",
            ' 18 dashes and "+".
            glfTracos = "+" & String6(glfTamanhoLinhaDetalhe - 2, "-") & "+"

            If parTrueGrid.HeaderVisible Then
                supMontaCabecalhoDetalhe()
            End If
            supImprimeCabecalhos()

            For glfIndiceLinha = 1 To parTrueGrid.Rows
                ' Moving ReferenceRow makes ColumnText return that row's values; the row index
                ' lives in the shared glfIndiceLinha.
                parTrueGrid.ReferenceRow = glfIndiceLinha

                glfLinhaDetalhe = ""
                For inColuna = 1 To UBound6(glbColunas, 1)
                    objColuna = glbColunas(inColuna)

                    If objColuna.nrTamanhoColuna = 0 Then
                        Continue For
                    End If

                    glfTextoColuna = Format6(parTrueGrid.ColumnText(inColuna), parTrueGrid.Column(inColuna).Mask, 0, 0)

                    If objColuna.inTranslateCol = "S" Then
                        parTrueGrid.VListColumn = inColuna

                        glfStringTrabalho = ""
                        ' Translation starts from the default list entry when there is one, then
                        ' takes the text of the first VListData equal to the formatted value. With
                        ' no match and no default the column prints empty.
                        If parTrueGrid.VListDefault Then
                            glfStringTrabalho = parTrueGrid.VListText(parTrueGrid.VListDefault)
                        End If

                        For inI = 1 To parTrueGrid.VListCount
                            If parTrueGrid.VListData(inI) = glfTextoColuna Then
                                glfStringTrabalho = parTrueGrid.VListText(inI)
                                Exit For
                            End If
                        Next
                        glfTextoColuna = glfStringTrabalho
                    End If

                    If objColuna.inVisivel = "S" Then
                        objColuna.dsTexto = glfTextoColuna
                    Else
                        objColuna.dsTexto = ""
                    End If
                Next

                ' Each row's texts are stored in glbColunas, and supMontaImprimeLinhaDetalhe
                ' builds and prints the line from them.
                supMontaImprimeLinhaDetalhe()
            Next
            parTrueGrid.ReferenceRow = referenceRow
            ' After the grid's ReferenceRow is restored, supFinalizaRelatorio closes the report.
            supFinalizaRelatorio(Nothing)
        Catch objException As Exception
            If (supTrataErro(Err, "")) Then
                Stop
            End If
        End Try
    End Sub

#End Region
End Module
