' Converts a REL report text file into a PDF by reading it line by line and driving one clsPDF
' instance. Plain lines are printed at a running vertical position. Lines starting with Chr(14)
' are control lines that change the font or line spacing, set the title, break pages, overlay a
' header line, draw barcodes or place images. Image bytes embedded between BYTESIMAGEM markers are
' hex-decoded into temporary BMP files, tracked by ID in listaImagens, and saved as JPG before
' being placed. The printer object Impressora supplies text heights and mm-to-point scaling, and
' the default printer's attributes choose the page format and orientation.
Imports VBLibrary
Imports VBLibrary.VBRUN
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6FileMethods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6VariantMethods
Imports VBLibrary.VB6Support

Partial Public Module modSUPRINT

#Region "Conversção de Arquivo REL para PDF"

  ''' <summary>
  ''' Returns the full path of the generated PDF, or an empty string when no configuration is passed
  ''' or no default printer name is obtained; parMultiplicadorAltura scales every measured line
  ''' height, and a non-Nothing parProgresso enables both cancellation checks and the page-count
  ''' caption.
  ''' </summary>
  Public Function supConverteFormatoRELparaPDF(Optional parConfiguracaoRelatorio As clsConfiguracaoRelatorio = Nothing, Optional parMultiplicadorAltura As Single = 1, Optional parProgresso As VB6Label = Nothing) As String

    ' Any untrapped error jumps to the handler at the end, which closes the open file numbers, so
    ' the function then returns an empty string.
    On Error GoTo Erro_supConvertFormatoIMGparaPDF

    Dim i1 As Integer
    Dim CodigoBarrasConteudo As String = ""
    Dim arquivoPDFEsperadoTMP As String = ""
    Dim codigoBarras As enuCodigoBarrasPDF, TamanhoFonteCodigoBarras As Single
    Dim PosicaoXCodigo As Single, PosicaoYCodigo As Single
    Dim FonteTamanho As String = ""
    Dim ImagemPronta As System.Drawing.Image, cabecalhoFigura As String = "", LinhaAtual As String = ""
    Dim nomeImpressora As String = "", LinhaAtualCabecalho As String = "", LinhaAtualCabecalhoC As String = ""
    ' Figura maps image identifiers, including "CABECALHO", to picture paths; X and Y are the
    ' print position, in points, of the next text line.
    Dim Figura As New Collection, Y As Double, X As Double
    Dim Pula As Single
    ' UtilizaUnidadeTwips is True while an image byte block is open, so data lines are read as hex
    ' bytes rather than text; SimulaNegrito is set once an image height arrives and triggers the
    ' placement of that image.
    Dim SimulaNegrito As Boolean, numPagina As Integer, UtilizaUnidadeTwips As Boolean
    Dim FonteNome As String = ""
    Dim FonteEncontrada As Boolean
    Dim coordenadaX As Single, coordenadaY As Single
    Dim largura As Single, altura As Single, identificador As String = ""
    Dim pParametro As Short, pOrientacao As Short, paginaImagem As Short
    Dim GerenciadorPDF As clsPDF = New clsPDF, pos As Short, posicaoTag As Short
    Dim FonteTipo As Short
    Dim c1 As Integer
    ' Slot 0 is created empty below and each new image appends a slot, so image data always goes
    ' into the last slot.
    Dim listaImagens() As tyfImagem
    Dim caminhoLocalTemp As String = "", FontAtual As Boolean
    Dim diretorioDocumento As String = "", conteudoImagem As String = ""

    If parConfiguracaoRelatorio Is Nothing Then
      Exit Function
    End If

    If Not parConfiguracaoRelatorio.Figura Is Nothing Then
      Figura = parConfiguracaoRelatorio.Figura
    End If

    ' The REL file stays open for the whole read loop and is closed at the end or by the error
    ' handler.
    pos = FreeFile6(0)
    FileOpen6(pos, parConfiguracaoRelatorio.EnderecoArquivoREL, OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)

    ' Without a default printer name the attributes below can't be read, so the function stops
    ' before any PDF is created.
    If Not supNomeImpressoraPadrao(nomeImpressora) Then
      FileClose6(pos)
      Exit Function
    End If

    ' Start position in points for the first line of every page; Y is reset to the same value
    ' after each page break.
    Y = 24.5
    X = 17

    ' The explicit background path wins; otherwise the "CABECALHO" entry of Figura is used, and
    ' Resume Next leaves the path empty when that key is missing.
    If parConfiguracaoRelatorio.EnderecoPanoFundo <> "" Then
      LinhaAtualCabecalhoC = Trim(parConfiguracaoRelatorio.EnderecoPanoFundo)
    Else
      On Error Resume Next
      LinhaAtualCabecalhoC = Figura.Item("CABECALHO")
      On Error GoTo Erro_supConvertFormatoIMGparaPDF
    End If

    Impressora.FontBold = False

    ' Without a configured spacing, the step is the height of a capital C in 10-point Courier New,
    ' in points, times the multiplier; if TextHeight gave 11.3 and the multiplier were 1.5, Pula
    ' would be 16.95.
    If parConfiguracaoRelatorio.EspacamentoEntreLinha <> 0 Then
      Pula = parConfiguracaoRelatorio.EspacamentoEntreLinha
    Else
      Impressora.ScaleMode = ScaleModeConstants.vbPoints
      FontChangeName6(Impressora.Font, FONTE_COURIER_NEW)
      Impressora.FontSize = 10
      Pula = Impressora.TextHeight("C") * parMultiplicadorAltura
    End If

    'Cria Diretório se não existir
    If parConfiguracaoRelatorio.EnderecoArquivo <> "" And parConfiguracaoRelatorio.NomeArquivo <> "" Then
      supMkDir(parConfiguracaoRelatorio.EnderecoArquivo)

      GerenciadorPDF.EnderecoFisicoDocumento = parConfiguracaoRelatorio.EnderecoArquivo & "\" & parConfiguracaoRelatorio.NomeArquivo & ".pdf"
    Else
      ' Without a folder and name, the PDF goes to the application folder: the REL file name after
      ' the last backslash loses its last three characters and gets "pdf", so "C:\rel\vendas.REL"
      ' becomes App.Path & "\vendas.pdf".
      GerenciadorPDF.EnderecoFisicoDocumento = VisualBasic6_Support.App6.Path & "\" & Left(Mid(parConfiguracaoRelatorio.EnderecoArquivoREL, InStrRev(parConfiguracaoRelatorio.EnderecoArquivoREL, "\") + 1), Len6(Mid(parConfiguracaoRelatorio.EnderecoArquivoREL, InStrRev(parConfiguracaoRelatorio.EnderecoArquivoREL, "\") + 1)) - 3) & "pdf"
    End If

    GerenciadorPDF.Titulo = parConfiguracaoRelatorio.NomeArquivo
    GerenciadorPDF.AvisaTerminoAquivo = False
    GerenciadorPDF.AbrirAposGerarPDF = parConfiguracaoRelatorio.AbrirDocumentoPDFAposGerar
    GerenciadorPDF.Assunto = ""
    GerenciadorPDF.ConfiguraPreferenciaVisao = enuVisaoPDF.suTituloDocumentoMenu

    GerenciadorPDF.Autor = "EmpresaExemplo"
    GerenciadorPDF.Criador = "EmpresaExemplo"
    GerenciadorPDF.Produtor = "EmpresaExemplo"

    GerenciadorPDF.ConfiguraUnidade = enuUnidadeString.suPontos
    GerenciadorPDF.ConfiguraZoom = "100"
    GerenciadorPDF.ConfiguraLayout = enuLayout.suPadraoLayout

    GerenciadorPDF.UtilizaOutlines = True
    GerenciadorPDF.UtilizaThumbs = False

    ' Printer attribute 2 is read as a paper code and mapped to a PDF page format; a failed read
    ' gives Letter, and any code not listed gives A4.
    If Not supLeUnicoAtributoImpressora(nomeImpressora, 2, pParametro) Then
      GerenciadorPDF.ConfiguraFormatoPagina = enuFormatoPagina.suLetter
    Else
      Select Case pParametro
        Case 1
          GerenciadorPDF.ConfiguraFormatoPagina = enuFormatoPagina.suLetter       'Letter (CAR)
        Case 2
          GerenciadorPDF.ConfiguraFormatoPagina = enuFormatoPagina.suA4           'A3 (FOLHA)
        Case 4
          GerenciadorPDF.ConfiguraFormatoPagina = enuFormatoPagina.suA4           'Legal (CAR)
        Case 5
          GerenciadorPDF.ConfiguraFormatoPagina = enuFormatoPagina.suLegal        'Legal (CAR)
        Case 7
          GerenciadorPDF.ConfiguraFormatoPagina = enuFormatoPagina.suA4           'A4 (FOLHA)
        Case 8
          GerenciadorPDF.ConfiguraFormatoPagina = enuFormatoPagina.suA3           'A3 (FOLHA)
        Case 9
          GerenciadorPDF.ConfiguraFormatoPagina = enuFormatoPagina.suA4           'A4 Pequena (CAR)
        Case 11
          GerenciadorPDF.ConfiguraFormatoPagina = enuFormatoPagina.suA5           'A5 (FOLHA)
        Case 27
          GerenciadorPDF.ConfiguraFormatoPagina = enuFormatoPagina.suA4           '110 x 230 mm,/ DL,/ Envelope,/ CAR 
        Case 37
          GerenciadorPDF.ConfiguraFormatoPagina = enuFormatoPagina.suA4           'Personalizado (FOLHA)
        Case 256
          GerenciadorPDF.ConfiguraFormatoPagina = enuFormatoPagina.suA4          'Personalizado (Digitalização)
        Case Else
          GerenciadorPDF.ConfiguraFormatoPagina = enuFormatoPagina.suA4          'Desconhecido
      End Select
    End If

    ' Attribute 1 is the orientation: only the value 1 gives portrait, any other value read gives
    ' landscape, and a failed read gives portrait.
    If Not supLeUnicoAtributoImpressora(nomeImpressora, 1, pOrientacao) Then
      GerenciadorPDF.ConfiguraOrientacaoPagina = enuOrientacaoPDF.suRetratoPDF
    Else
      If pOrientacao = 1 Then
        GerenciadorPDF.ConfiguraOrientacaoPagina = enuOrientacaoPDF.suRetratoPDF
      Else
        GerenciadorPDF.ConfiguraOrientacaoPagina = enuOrientacaoPDF.suPaisagemPDF
      End If
    End If

    ' All document settings are assigned before initialisation; the page counter starts at 1 for
    ' the first page.
    GerenciadorPDF.InicializaDocumento()

    numPagina = 1
    ReDim listaImagens(0)

    ' One REL line is read per pass until end of file; with a progress label, DoEvents6 lets the
    ' screen react, and a set glbRelatorioCancelado ends reading early, though the document is
    ' still finished and its path returned.
    Do
      If Not parProgresso Is Nothing Then
        DoEvents6()
        If glbRelatorioCancelado Then
          Exit Do
        End If
      End If

      LinhaAtual = zzzLineInput(pos)

      ' Control lines begin with Chr(14); any other line is text, or hex bytes while an image
      ' block is open.
      If Left$(LinhaAtual, 1) = Chr(14) Then

        ' For an image-block opener, the ID lies between "ID=" and "PAGINADEFINICAO=" when both
        ' are present; otherwise it runs from after "ID=" with the last character dropped, so
        ' "...ID=LOGO>" gives "LOGO".
        If Left$(LinhaAtual, 13) = Chr(14) & "<BYTESIMAGEM" Then

          UtilizaUnidadeTwips = True

          If supInStr(LinhaAtual, "ID=") And supInStr(LinhaAtual, "PAGINADEFINICAO=") Then
            identificador = RTrim(Mid(LinhaAtual, InStr(LinhaAtual, "ID=") + Len6("ID="), InStr(LinhaAtual, "PAGINADEFINICAO=") - (InStr(LinhaAtual, "ID=") + Len6("ID=")))) ' Identifica a marca a ser impressa
          ElseIf supInStr(LinhaAtual, "ID=") Then
            identificador = Left(Mid(LinhaAtual, InStr(LinhaAtual, "ID=") + 3), Len6(Mid(LinhaAtual, InStr(LinhaAtual, "ID=") + 3)) - 1)       ' Identifica a marca a ser impressa
          End If


          ' An ID already held in listaImagens reuses its stored temp path and is marked found, so
          ' its bytes aren't written a second time.
          For i1 = 0 To UBound6(listaImagens, 1)
            If identificador = listaImagens(i1).Id Then
              FonteEncontrada = True
              caminhoLocalTemp = listaImagens(i1).Caminho
              listaImagens(i1).Pagina = paginaImagem
              Exit For
            End If
          Next i1

          cabecalhoFigura = ""

          ' A non-empty Figura entry for the ID also counts as found; Resume Next absorbs the
          ' error a missing key raises.
          If Not Figura Is Nothing Then
            On Error Resume Next

            For i1 = 0 To Figura.Count
              cabecalhoFigura = Trim(Figura.Item(identificador))
              If cabecalhoFigura <> "" Then
                FonteEncontrada = True
                Exit For
              End If
            Next i1

            On Error GoTo Erro_supConvertFormatoIMGparaPDF
          End If

          ' A new image gets an empty slot appended; the byte lines that follow fill this last
          ' slot.
          If Not FonteEncontrada Then
            ReDim Preserve listaImagens(UBound6(listaImagens, 1) + 1)
          End If

        ElseIf Left$(LinhaAtual, 15) = Chr(14) & Chr(60) & Chr(92) & "BYTESIMAGEM" & Chr(62) Then

          ' This marker ends the image block: text mode resumes, the temp file on c1 is closed
          ' when bytes were written, and the found flag is cleared for the next image.
          UtilizaUnidadeTwips = False

          If Not FonteEncontrada Then
            FileClose6(c1)
          End If

          FonteEncontrada = False

          If identificador = listaImagens(UBound6(listaImagens, 1)).Id Then
            listaImagens(UBound6(listaImagens, 1)).Caminho = caminhoLocalTemp
          End If

        End If

        ' Geometry lines carry their value after the first ">", converted implicitly to Single;
        ' the height line also sets SimulaNegrito, so X, Y and width must come before the height
        ' to be used for that image.
        If supInStr(LinhaAtual, Chr(14) & "<COORDENADAXIMAGEM>") Then
          coordenadaX = Mid(LinhaAtual, InStr(LinhaAtual, ">") + 1, Len6(LinhaAtual))

        ElseIf supInStr(LinhaAtual, Chr(14) & "<COORDENADAYIMAGEM>") Then
          coordenadaY = Mid(LinhaAtual, InStr(LinhaAtual, ">") + 1, Len6(LinhaAtual))

        ElseIf supInStr(LinhaAtual, Chr(14) & "<COMPRIMENTOIMAGEM>") Then
          largura = Mid(LinhaAtual, InStr(LinhaAtual, ">") + 1, Len6(LinhaAtual))

        ElseIf supInStr(LinhaAtual, Chr(14) & "<ALTURAIMAGEM>") Then
          altura = Mid(LinhaAtual, InStr(LinhaAtual, ">") + 1, Len6(LinhaAtual))
          SimulaNegrito = True
        End If

        ' A barcode line holds the tagged fields POSICAOX, POSICAOY, CODIGOBARRAS, TAMANHOFONTE
        ' and CODIGO, each running from after its tag to the next ">".
        If supInStr(LinhaAtual, Chr(14) & "<CODIGODEBARRAS>") Then

          posicaoTag = InStr(LinhaAtual, "<POSICAOX=")

          ' For "<POSICAOX=10>", the value starts just after the tag and its length is the
          ' position of ">" minus that start, giving "10".
          PosicaoXCodigo = CSng(Mid(LinhaAtual, posicaoTag + Len6("<POSICAOX="), InStr(posicaoTag, LinhaAtual, ">") - (posicaoTag + Len6("<POSICAOX="))))
          posicaoTag = InStr(LinhaAtual, "<POSICAOY=")
          PosicaoYCodigo = CSng(Mid(LinhaAtual, posicaoTag + Len6("<POSICAOY="), InStr(posicaoTag, LinhaAtual, ">") - (posicaoTag + Len6("<POSICAOY="))))
          posicaoTag = InStr(LinhaAtual, "<CODIGOBARRAS=")
          codigoBarras = Mid(LinhaAtual, posicaoTag + Len6("<CODIGOBARRAS="), InStr(posicaoTag, LinhaAtual, ">") - (posicaoTag + Len6("<CODIGOBARRAS=")))

          posicaoTag = InStr(LinhaAtual, "<TAMANHOFONTE=")
          ' Here the length comes from searching ">" inside the substring after the tag, which
          ' yields the same field value.
          TamanhoFonteCodigoBarras = CDbl(Mid(LinhaAtual, posicaoTag + Len6("<TAMANHOFONTE="), InStr(Mid(LinhaAtual, posicaoTag + Len6("<TAMANHOFONTE=")), ">") - 1))

          posicaoTag = InStr(LinhaAtual, "<CODIGO=")
          CodigoBarrasConteudo = Mid(LinhaAtual, posicaoTag + Len6("<CODIGO="), InStr(posicaoTag, LinhaAtual, ">") - (posicaoTag + Len6("<CODIGO=")))

          ' Positions are shifted by 3 mm and 1 mm, then scaled from millimetres to points and
          ' offset; X = 10 becomes 13 mm, about 36.85 points, before the offset is added.
          PosicaoXCodigo = PosicaoXCodigo + 3
          PosicaoYCodigo = PosicaoYCodigo + 1

          PosicaoXCodigo = CSng(Impressora.ScaleX(PosicaoXCodigo, ScaleModeConstants.vbMillimeters, ScaleModeConstants.vbPoints) + 14.17321)
          PosicaoYCodigo = CSng(Impressora.ScaleY(PosicaoYCodigo, ScaleModeConstants.vbMillimeters, ScaleModeConstants.vbPoints) + 14.17321)

          TamanhoFonteCodigoBarras = Impressora.ScaleX(TamanhoFonteCodigoBarras, ScaleModeConstants.vbMillimeters, ScaleModeConstants.vbPoints)

          GerenciadorPDF.ImprimeCodigoBarras(codigoBarras, 1, PosicaoXCodigo, PosicaoYCodigo, TamanhoFonteCodigoBarras, CodigoBarrasConteudo)

        End If

        ' A "<T>" line replaces the document title with the rest of the line.
        If Left$(LinhaAtual, 4) = Chr(14) & "<T>" Then
          GerenciadorPDF.Titulo = Mid$(LinhaAtual, 5)
        End If

        ' These markers set a fixed line step in points, which holds until the next font change
        ' measures a new one.
        Select Case Left$(LinhaAtual, 6)
          Case Chr(14) & "<1/4>"                     '4 Linhas por polegada
            Pula = 19
          Case Chr(14) & "<1/6>"                     '6 Linhas por polegada
            Pula = 12
          Case Chr(14) & "<1/8>"                     '8 Linhas por polegada
            Pula = 8
        End Select

        ' A double Chr(14) line carries the font name in its first <...> and the size in its
        ' second, so "<ARIAL><12>" gives "ARIAL" and "12"; the printer font is set to measure the
        ' new line step.
        If Left$(LinhaAtual, 2) = Chr(14) & Chr(14) Then
          LinhaAtual = Mid$(LinhaAtual, InStr(LinhaAtual, "<") + 1)
          FonteNome = UCase$(Left$(LinhaAtual, InStr(LinhaAtual, ">") - 1))

          LinhaAtual = Mid$(LinhaAtual, InStr(LinhaAtual, "<") + 1)
          FonteTamanho = Left$(LinhaAtual, InStr(LinhaAtual, ">") - 1)

          Impressora.ScaleMode = ScaleModeConstants.vbPoints
          FontChangeName6(Impressora.Font, FonteNome)
          Impressora.FontSize = CSng(FonteTamanho)
          Pula = Impressora.TextHeight("C") * parMultiplicadorAltura

          ' FonteTipo keeps the chosen PDF font so that bold can be switched on and off later with
          ' the same face; unknown names fall back to Courier.
          Select Case FonteNome
            Case UCase$(FONTE_COURIER_NEW)
              GerenciadorPDF.ConfiguraFonte(enuFonte.suCourier, CDbl(FonteTamanho), enuEstiloFonte.suNormal)
              FonteTipo = 1
            Case "ARIAL"
              GerenciadorPDF.ConfiguraFonte(enuFonte.suArial, CDbl(FonteTamanho), enuEstiloFonte.suNormal)
              FonteTipo = 0
            Case "TIMES"
              GerenciadorPDF.ConfiguraFonte(enuFonte.suTimes, CDbl(FonteTamanho), enuEstiloFonte.suNormal)
              FonteTipo = 2
            Case "SYMBOL"
              GerenciadorPDF.ConfiguraFonte(enuFonte.suSymbol, CDbl(FonteTamanho), enuEstiloFonte.suNormal)
              FonteTipo = 3
            Case Else
              GerenciadorPDF.ConfiguraFonte(enuFonte.suCourier, CDbl(FonteTamanho), enuEstiloFonte.suNormal)
              FonteTipo = 1
          End Select
        End If

        ' "<N>" makes only the next text line bold; the flag is cleared after that line prints.
        If Left$(LinhaAtual, 4) = Chr(14) & "<N>" Then
          FontAtual = True
        End If

        ' Placement runs once the height has arrived and no byte block is open; afterwards the ID
        ' and geometry are cleared so that a later image can't reuse them.
        If SimulaNegrito And Not UtilizaUnidadeTwips Then
          SimulaNegrito = False

          ' The header picture comes from its temp file when listed, else from the header path;
          ' the expected file is that path uppercased with ".BMP" replaced by ".JPG", and it is
          ' produced only when missing, so an earlier conversion is reused.
          If identificador = "CABECALHO" Then
            arquivoPDFEsperadoTMP = ""
            For i1 = 0 To UBound6(listaImagens, 1)
              If identificador = listaImagens(i1).Id Then
                Exit For
              End If
            Next i1

            If i1 > UBound6(listaImagens, 1) Then
              arquivoPDFEsperadoTMP = Replace(UCase(LinhaAtualCabecalhoC), ".BMP", ".JPG")
            Else
              arquivoPDFEsperadoTMP = Replace(UCase(listaImagens(i1).Caminho), ".BMP", ".JPG")
            End If

            If arquivoPDFEsperadoTMP <> "" Then
              If Not supArquivoExiste(arquivoPDFEsperadoTMP) Then
                'Só executa se não encontrar
                If i1 > UBound6(listaImagens, 1) Then
                  ImagemPronta = LoadPicture6(UCase(Trim(LinhaAtualCabecalhoC)), Nothing, Nothing, Nothing, Nothing)
                Else
                  ImagemPronta = LoadPicture6(UCase(Trim(listaImagens(i1).Caminho)), Nothing, Nothing, Nothing, Nothing)
                End If
                ImagemPronta.Save(arquivoPDFEsperadoTMP, System.Drawing.Imaging.ImageFormat.Jpeg)
              End If
              ' The header's coordinates are given in millimetres with fixed shifts, so the unit
              ' is switched to millimetres for this call and back to points afterwards.
              GerenciadorPDF.ConfiguraUnidade = enuUnidadeString.suMilimetros
              GerenciadorPDF.IncluiImage(arquivoPDFEsperadoTMP, coordenadaX + 7, coordenadaY + 4, largura, altura, enuUnidadeString.suPontos, "")
              GerenciadorPDF.ConfiguraUnidade = enuUnidadeString.suPontos

            End If
          ElseIf identificador <> "CABECALHO" And Trim(identificador) <> "" Then
            arquivoPDFEsperadoTMP = ""
            On Error Resume Next

            For i1 = 0 To UBound6(listaImagens, 1)
              If identificador = listaImagens(i1).Id Then
                Exit For
              End If
            Next i1

            If i1 > UBound6(listaImagens, 1) Then
              If Not Figura Is Nothing Then
                arquivoPDFEsperadoTMP = Replace(UCase(Trim(Figura.Item(identificador))), ".BMP", ".JPG")
              End If
            Else
              arquivoPDFEsperadoTMP = Replace(listaImagens(i1).Caminho, ".BMP", ".JPG")
            End If

            If arquivoPDFEsperadoTMP <> "" Then
              If Not LannoLia.supArquivoExiste(arquivoPDFEsperadoTMP) Then
                If i1 > UBound6(listaImagens, 1) Then
                  ImagemPronta = LoadPicture6(Trim(Figura.Item(identificador)), Nothing, Nothing, Nothing, Nothing)
                Else
                  ImagemPronta = LoadPicture6(Trim(listaImagens(i1).Caminho), Nothing, Nothing, Nothing, Nothing)
                End If
                ImagemPronta.Save(arquivoPDFEsperadoTMP, System.Drawing.Imaging.ImageFormat.Jpeg)
              End If
              coordenadaX = CSng(Impressora.ScaleX(coordenadaX, ScaleModeConstants.vbMillimeters, ScaleModeConstants.vbPoints) + 17.00786)
              coordenadaY = CSng(Impressora.ScaleY(coordenadaY, ScaleModeConstants.vbMillimeters, ScaleModeConstants.vbPoints) + 17.00786)
              largura = Impressora.ScaleX(largura, ScaleModeConstants.vbMillimeters, ScaleModeConstants.vbPoints)
              altura = Impressora.ScaleX(altura, ScaleModeConstants.vbMillimeters, ScaleModeConstants.vbPoints)

              GerenciadorPDF.IncluiImage(arquivoPDFEsperadoTMP, coordenadaX, coordenadaY, largura, altura, enuUnidadeString.suPontos, "")
            End If
            On Error GoTo Erro_supConvertFormatoIMGparaPDF
          End If
          identificador = ""
          coordenadaX = 0
          coordenadaY = 0
          largura = 0
          altura = 0
        End If

        ' Chr(14) & Chr(12) is a page break: the page is closed, a new one opened, Y reset and the
        ' page count shown.
        If Left$(LinhaAtual, 2) = Chr(14) & Chr(12) Then
          GerenciadorPDF.FinalizaPagina()
          GerenciadorPDF.NovaPagina()
          Y = 24.5
          numPagina = numPagina + 1
          If Not parProgresso Is Nothing Then
            parProgresso.Caption = "Página " & numPagina
          End If
        End If

        ' The line after "<CR>" is kept as an overlay and merged into the next text line.
        If Left$(LinhaAtual, 5) = Chr(14) & "<CR>" Then
          LinhaAtual = zzzLineInput(pos)
          LinhaAtualCabecalho = LinhaAtual
        End If

      ElseIf Not UtilizaUnidadeTwips Then

        If FontAtual Then
          GerenciadorPDF.ConfiguraFonte(CType(FonteTipo, enuFonte), CDbl(FonteTamanho), enuEstiloFonte.suNegrito)
        End If

        ' Both lines are padded with spaces to equal length, and each non-space overlay character
        ' replaces the text character, so text "AB  " with overlay " X Y" prints "AX Y".
        If LinhaAtualCabecalho <> "" Then
          If Len6(LinhaAtual) > Len6(LinhaAtualCabecalho) Then
            LinhaAtualCabecalho = LinhaAtualCabecalho & Space(Len6(LinhaAtual) - Len6(LinhaAtualCabecalho))
          ElseIf Len6(LinhaAtual) < Len6(LinhaAtualCabecalho) Then
            LinhaAtual = LinhaAtual & Space(Len6(LinhaAtualCabecalho) - Len6(LinhaAtual))
          End If
          For i1 = 1 To Len6(LinhaAtual)
            If Mid(LinhaAtualCabecalho, i1, 1) <> " " Then
              Mid$(LinhaAtual, i1, 1) = Mid(LinhaAtualCabecalho, i1, 1)
            End If
          Next i1
          LinhaAtualCabecalho = ""
        End If

        'Define Tipo de Fonte em Uso
        If Left$(LinhaAtual, 1) <> Chr(14) Then
          If Y > GerenciadorPDF.AlturaPagina And Not glfSemConceitoLinhas Then
            GerenciadorPDF.FinalizaPagina()
            GerenciadorPDF.NovaPagina()
            Y = 24.5
          End If
          GerenciadorPDF.ImprimeLinha(LinhaAtual, X, Y)
          Y = Y + Pula
        ElseIf Left$(LinhaAtual, 2) = Chr(14) & Chr(14) Then
          LinhaAtual = Mid$(LinhaAtual, InStr(LinhaAtual, "<") + 1)
          FonteNome = UCase$(Left$(LinhaAtual, InStr(LinhaAtual, ">") - 1))
          LinhaAtual = Mid$(LinhaAtual, InStr(LinhaAtual, "<") + 1)
          FonteTamanho = Left$(LinhaAtual, InStr(LinhaAtual, ">") - 1)

          Select Case FonteNome
            Case UCase$(FONTE_COURIER_NEW)
              GerenciadorPDF.ConfiguraFonte(enuFonte.suCourier, CDbl(FonteTamanho), enuEstiloFonte.suNormal)
              FonteTipo = 1
              Impressora.ScaleMode = ScaleModeConstants.vbPoints
              FontChangeName6(Impressora.Font, FONTE_COURIER_NEW)
              Impressora.FontSize = CSng(FonteTamanho)
              Pula = Impressora.TextHeight("C") * parMultiplicadorAltura
            Case Else
              GerenciadorPDF.ConfiguraFonte(enuFonte.suCourier, CDbl(FonteTamanho), enuEstiloFonte.suNormal)
          End Select
        End If

        ' After one line the font goes back to normal weight with the same face and size.
        If FontAtual Then
          FontAtual = False
          GerenciadorPDF.ConfiguraFonte(CType(FonteTipo, enuFonte), CDbl(FonteTamanho), enuEstiloFonte.suNormal)
        End If

      ElseIf Not FonteEncontrada Then

        ' The first byte line of a new image records its ID, builds a temp name in the PDF's
        ' folder with the extension changed to BMP, and opens that file in binary mode on c1.
        If identificador <> listaImagens(UBound6(listaImagens, 1)).Id Then
          listaImagens(UBound6(listaImagens, 1)).Id = identificador
          listaImagens(UBound6(listaImagens, 1)).Pagina = paginaImagem
          diretorioDocumento = Left(GerenciadorPDF.EnderecoFisicoDocumento, InStrRev(GerenciadorPDF.EnderecoFisicoDocumento, "\"))
          caminhoLocalTemp = supGetTempFileName(diretorioDocumento, "img", 0)
          caminhoLocalTemp = Left(caminhoLocalTemp, Len6(caminhoLocalTemp) - 3) & "BMP"
          c1 = FreeFile6(0)
          FileOpen6(c1, caminhoLocalTemp, OpenMode.Binary, OpenAccess.Default, OpenShare.Default, -1)
        End If

        conteudoImagem = ""
        ' Each pair of hex digits becomes one character, so "0A1F" writes the characters with
        ' codes 10 and 31.
        For i1 = 1 To Len6(LinhaAtual) Step 2
          conteudoImagem = conteudoImagem & Chr6(Val("&H" & Mid(LinhaAtual, i1, 2)))
        Next i1
        FilePut6(c1, conteudoImagem, -1, Nothing)

      End If
    Loop Until EOF6(pos)

    ' The BMP, TMP and JPG files of each temp image are deleted; the loop starts at 1 because slot
    ' 0 never gets a path.
    For i1 = 1 To UBound6(listaImagens, 1)
      supExcluiArquivo(listaImagens(i1).Caminho)
      supExcluiArquivo(Left(listaImagens(i1).Caminho, Len6(listaImagens(i1).Caminho) - 3) & "TMP")
      supExcluiArquivo(Left(listaImagens(i1).Caminho, Len6(listaImagens(i1).Caminho) - 3) & "JPG")
    Next

    ' The last page is closed, the document finished and the REL file closed before the PDF path
    ' is returned.
    GerenciadorPDF.FinalizaPagina()

    GerenciadorPDF.FinalizaDocumento()

    FileClose6(pos)

    supConverteFormatoRELparaPDF = GerenciadorPDF.EnderecoFisicoDocumento

    GerenciadorPDF = Nothing
    Exit Function

' The handler closes whichever file numbers are non-zero; when supTrataErro returns True, Stop
' breaks into the debugger.
Erro_supConvertFormatoIMGparaPDF:
    If c1 <> 0 Then FileClose6(c1)
    If pos <> 0 Then FileClose6(pos)
    If supTrataErro(Err, "") Then Stop
  End Function

#End Region

End Module
