' Builds barcodes, writes PDF objects and emits page drawing operators for clsPDF, all through
' shared glf fields. One of the two barcode initializers fills glfArrayIndexChar and
' glfArrayValorChar. The sizing, check-pattern and bar-drawing methods read those arrays, so the
' matching initializer must run first, and calling the other one replaces the tables.
' zzzInicializaStream opens a stream object in glfObjetoStream and clears glfTemporarioStream,
' which zzzPonto and zzzLinha then append move and line operators to. zzzInsereLink records link
' rectangles in per-page arrays, converting the top-down Y of callers to PDF's bottom-up Y with
' the current page height.
Imports VBLibrary

Partial Public Class clsPDF

    ''' <summary>
    ''' Loads the six-digit width table used by zzzTamanhoCodigoBarras, zzzObtemValorChar and
    ''' zzzTamanhoBarra; it overwrites the same arrays as zzzInicializaCodigoBarrasRegular.
    ''' </summary>
    Private Sub zzzInicializaCodigoBarras()
        Dim X As Short

        glfArrayIndexChar = New String(102) {}
        For X = 0 To 102
            ' The "00" format gives two digits for 0 to 99 and three for 100 to 102, so entries
            ' run "00" to "99", then "100", "101", "102".
            glfArrayIndexChar(X) = VB6Methods.Format6(X, "00", 0, 0)
        Next
        ' Each entry lists six alternating bar and space widths in units. Entry 0, for instance,
        ' is 2+1+2+2+2+2 = 11 units, and digit 4 appears, which is why zzzTamanhoBarra handles
        ' "4".
        glfArrayValorChar = New String(102) {}
        glfArrayValorChar(0) = "212222"
        glfArrayValorChar(1) = "222122"
        glfArrayValorChar(2) = "222221"
        glfArrayValorChar(3) = "121223"
        glfArrayValorChar(4) = "121322"
        glfArrayValorChar(5) = "131222"
        glfArrayValorChar(6) = "122213"
        glfArrayValorChar(7) = "122312"
        glfArrayValorChar(8) = "132212"
        glfArrayValorChar(9) = "221213"
        glfArrayValorChar(10) = "221312"
        glfArrayValorChar(11) = "231212"
        glfArrayValorChar(12) = "112232"
        glfArrayValorChar(13) = "122132"
        glfArrayValorChar(14) = "122231"
        glfArrayValorChar(15) = "113222"
        glfArrayValorChar(16) = "123122"
        glfArrayValorChar(17) = "123221"
        glfArrayValorChar(18) = "223211"
        glfArrayValorChar(19) = "221132"
        glfArrayValorChar(20) = "221231"
        glfArrayValorChar(21) = "213212"
        glfArrayValorChar(22) = "223112"
        glfArrayValorChar(23) = "312131"
        glfArrayValorChar(24) = "311222"
        glfArrayValorChar(25) = "321122"
        glfArrayValorChar(26) = "321221"
        glfArrayValorChar(27) = "312212"
        glfArrayValorChar(28) = "322112"
        glfArrayValorChar(29) = "322211"
        glfArrayValorChar(30) = "212123"
        glfArrayValorChar(31) = "212321"
        glfArrayValorChar(32) = "232121"
        glfArrayValorChar(33) = "111323"
        glfArrayValorChar(34) = "131123"
        glfArrayValorChar(35) = "131321"
        glfArrayValorChar(36) = "112313"
        glfArrayValorChar(37) = "132113"
        glfArrayValorChar(38) = "132311"
        glfArrayValorChar(39) = "211313"
        glfArrayValorChar(40) = "231113"
        glfArrayValorChar(41) = "231311"
        glfArrayValorChar(42) = "112133"
        glfArrayValorChar(43) = "112331"
        glfArrayValorChar(44) = "132131"
        glfArrayValorChar(45) = "113123"
        glfArrayValorChar(46) = "113321"
        glfArrayValorChar(47) = "133121"
        glfArrayValorChar(48) = "313121"
        glfArrayValorChar(49) = "211331"
        glfArrayValorChar(50) = "231131"
        glfArrayValorChar(51) = "213113"
        glfArrayValorChar(52) = "213311"
        glfArrayValorChar(53) = "213131"
        glfArrayValorChar(54) = "311123"
        glfArrayValorChar(55) = "311321"
        glfArrayValorChar(56) = "331121"
        glfArrayValorChar(57) = "312113"
        glfArrayValorChar(58) = "312311"
        glfArrayValorChar(59) = "332111"
        glfArrayValorChar(60) = "314111"
        glfArrayValorChar(61) = "221411"
        glfArrayValorChar(62) = "431111"
        glfArrayValorChar(63) = "111224"
        glfArrayValorChar(64) = "111422"
        glfArrayValorChar(65) = "121124"
        glfArrayValorChar(66) = "121421"
        glfArrayValorChar(67) = "141122"
        glfArrayValorChar(68) = "141221"
        glfArrayValorChar(69) = "112214"
        glfArrayValorChar(70) = "112412"
        glfArrayValorChar(71) = "122114"
        glfArrayValorChar(72) = "122411"
        glfArrayValorChar(73) = "142112"
        glfArrayValorChar(74) = "142211"
        glfArrayValorChar(75) = "241211"
        glfArrayValorChar(76) = "221114"
        glfArrayValorChar(77) = "413111"
        glfArrayValorChar(78) = "241112"
        glfArrayValorChar(79) = "134111"
        glfArrayValorChar(80) = "111242"
        glfArrayValorChar(81) = "121142"
        glfArrayValorChar(82) = "121241"
        glfArrayValorChar(83) = "114212"
        glfArrayValorChar(84) = "124112"
        glfArrayValorChar(85) = "124211"
        glfArrayValorChar(86) = "411212"
        glfArrayValorChar(87) = "421112"
        glfArrayValorChar(88) = "421211"
        glfArrayValorChar(89) = "212141"
        glfArrayValorChar(90) = "214121"
        glfArrayValorChar(91) = "412121"
        glfArrayValorChar(92) = "111143"
        glfArrayValorChar(93) = "111341"
        glfArrayValorChar(94) = "131141"
        glfArrayValorChar(95) = "114113"
        glfArrayValorChar(96) = "114311"
        glfArrayValorChar(97) = "411113"
        glfArrayValorChar(98) = "411311"
        glfArrayValorChar(99) = "113141"
        glfArrayValorChar(100) = "114131"
        glfArrayValorChar(101) = "311141"
        glfArrayValorChar(102) = "411131"
    End Sub

    ''' <summary>
    ''' Loads a 100-entry table of ten-digit patterns of 1s and 3s, keyed "00" to "99", into the
    ''' same shared arrays, replacing the six-digit table.
    ''' </summary>
    Private Sub zzzInicializaCodigoBarrasRegular()
        Dim X As Short

        glfArrayIndexChar = New String(99) {}
        For X = 0 To 99
            glfArrayIndexChar(X) = VB6Methods.Format6(X, "00", 0, 0)
        Next
        glfArrayValorChar = New String(99) {}
        ' Digits here are mapped by zzzTamanhoBarraRegular to BCD_REG_BAR_1 or BCD_REG_BAR_3
        ' widths; any other digit would give width 0.
        glfArrayValorChar(0) = "1111333311"
        glfArrayValorChar(1) = "1311313113"
        glfArrayValorChar(2) = "1113313113"
        glfArrayValorChar(3) = "1313313111"
        glfArrayValorChar(4) = "1111333113"
        glfArrayValorChar(5) = "1311333111"
        glfArrayValorChar(6) = "1113333111"
        glfArrayValorChar(7) = "1111313313"
        glfArrayValorChar(8) = "1311313311"
        glfArrayValorChar(9) = "1113313311"
        glfArrayValorChar(10) = "3111131331"
        glfArrayValorChar(11) = "3311111133"
        glfArrayValorChar(12) = "3113111133"
        glfArrayValorChar(13) = "3313111131"
        glfArrayValorChar(14) = "3111131133"
        glfArrayValorChar(15) = "3311131131"
        glfArrayValorChar(16) = "3113131131"
        glfArrayValorChar(17) = "3111111333"
        glfArrayValorChar(18) = "3311111331"
        glfArrayValorChar(19) = "3113111331"
        glfArrayValorChar(20) = "1131131331"
        glfArrayValorChar(21) = "1331111133"
        glfArrayValorChar(22) = "1133111133"
        glfArrayValorChar(23) = "1333111131"
        glfArrayValorChar(24) = "1131131133"
        glfArrayValorChar(25) = "1331131131"
        glfArrayValorChar(26) = "1133131131"
        glfArrayValorChar(27) = "1131111333"
        glfArrayValorChar(28) = "1331111331"
        glfArrayValorChar(29) = "1133111331"
        glfArrayValorChar(30) = "3131131311"
        glfArrayValorChar(31) = "3331111113"
        glfArrayValorChar(32) = "3133111113"
        glfArrayValorChar(33) = "3333111111"
        glfArrayValorChar(34) = "3131131113"
        glfArrayValorChar(35) = "3331131111"
        glfArrayValorChar(36) = "3133131111"
        glfArrayValorChar(37) = "3131111313"
        glfArrayValorChar(38) = "3331111311"
        glfArrayValorChar(39) = "3133111311"
        glfArrayValorChar(40) = "1111331331"
        glfArrayValorChar(41) = "1311311133"
        glfArrayValorChar(42) = "1113311133"
        glfArrayValorChar(43) = "1313311131"
        glfArrayValorChar(44) = "1111331133"
        glfArrayValorChar(45) = "1311331131"
        glfArrayValorChar(46) = "1113331131"
        glfArrayValorChar(47) = "1111311333"
        glfArrayValorChar(48) = "1311311331"
        glfArrayValorChar(49) = "1113311331"
        glfArrayValorChar(50) = "3111331311"
        glfArrayValorChar(51) = "3311311113"
        glfArrayValorChar(52) = "3113311113"
        glfArrayValorChar(53) = "3313311111"
        glfArrayValorChar(54) = "3111331113"
        glfArrayValorChar(55) = "3311331111"
        glfArrayValorChar(56) = "3113331111"
        glfArrayValorChar(57) = "3111311313"
        glfArrayValorChar(58) = "3311311311"
        glfArrayValorChar(59) = "3113311311"
        glfArrayValorChar(60) = "1131331311"
        glfArrayValorChar(61) = "1331311113"
        glfArrayValorChar(62) = "1133311113"
        glfArrayValorChar(63) = "1333311111"
        glfArrayValorChar(64) = "1131331113"
        glfArrayValorChar(65) = "1331331111"
        glfArrayValorChar(66) = "1133331111"
        glfArrayValorChar(67) = "1131311313"
        glfArrayValorChar(68) = "1331311311"
        glfArrayValorChar(69) = "1133311311"
        glfArrayValorChar(70) = "1111133331"
        glfArrayValorChar(71) = "1311113133"
        glfArrayValorChar(72) = "1113113133"
        glfArrayValorChar(73) = "1313113131"
        glfArrayValorChar(74) = "1111133133"
        glfArrayValorChar(75) = "1311133131"
        glfArrayValorChar(76) = "1113133131"
        glfArrayValorChar(77) = "1111113333"
        glfArrayValorChar(78) = "1311113331"
        glfArrayValorChar(79) = "1113113331"
        glfArrayValorChar(80) = "3111133311"
        glfArrayValorChar(81) = "3311113113"
        glfArrayValorChar(82) = "3113113113"
        glfArrayValorChar(83) = "3313113111"
        glfArrayValorChar(84) = "3111133113"
        glfArrayValorChar(85) = "3311133111"
        glfArrayValorChar(86) = "3113133111"
        glfArrayValorChar(87) = "3111113313"
        glfArrayValorChar(88) = "3311113311"
        glfArrayValorChar(89) = "3113113311"
        glfArrayValorChar(90) = "1131133311"
        glfArrayValorChar(91) = "1331113113"
        glfArrayValorChar(92) = "1133113113"
        glfArrayValorChar(93) = "1333113111"
        glfArrayValorChar(94) = "1131133113"
        glfArrayValorChar(95) = "1331133111"
        glfArrayValorChar(96) = "1133133111"
        glfArrayValorChar(97) = "1131113313"
        glfArrayValorChar(98) = "1331113311"
        glfArrayValorChar(99) = "1133113311"
    End Sub

    ''' <summary>
    ''' Starts a stream object in glfObjetoStream whose length is written as a separate object, and
    ''' clears the buffers that drawing calls fill afterwards.
    ''' </summary>
    Private Sub zzzInicializaStream()

        ' glfNumeroContent keeps the number from before the increment, one less than the object
        ' number written in the header below.
        glfNumeroContent = glfNumeroObjetoAtual
        glfNumeroObjetoAtual += 1
        glfObjetoStream = ""
        Call zzzImprimeStream(glfObjetoStream, glfNumeroObjetoAtual & " 0 obj")
        Call zzzImprimeStream(glfObjetoStream, "<<")
        ' /Length is an indirect reference to the next object number, so the object written right
        ' after this stream must carry number glfNumeroObjetoAtual + 1 and hold the byte count.
        Call zzzImprimeStream(glfObjetoStream, "/Length " & glfNumeroObjetoAtual + 1 & " 0 R")
        Call zzzImprimeStream(glfObjetoStream, ">>")
        ' Measured before "stream" is appended, so glfTamanhoStream1 holds the length of the
        ' header text through ">>".
        glfTamanhoStream1 = VB6Methods.Len6(glfObjetoStream)
        Call zzzImprimeStream(glfObjetoStream, "stream")

        glfTemporarioStream = "" ' Try2pdf aninhado.
        glfEndTemporarioStream = ""
    End Sub

    ''' <summary>
    ''' Draws bars of 2, 1 and 3 units with spaces of 1, 2 and 2 after them, each width being the
    ''' digit times parResolucao. At resolution 1 the position advances by 11, the same as
    ''' TamanhoInicial in zzzTamanhoCodigoBarras, so change both together.
    ''' </summary>
    Private Function zzzInicioCodigoBarras(ByVal parPosicaoBarra As Double, ByVal parMargemSuperior As Double, ByVal parTamanho As Double, ByVal parResolucao As Double) As Double

        zzzInsereBarra(parPosicaoBarra, parMargemSuperior, zzzTamanhoBarra(parResolucao, "2"), parTamanho)
        parPosicaoBarra = parPosicaoBarra + zzzTamanhoBarra(parResolucao, "2")
        parPosicaoBarra = parPosicaoBarra + zzzTamanhoBarra(parResolucao, "1")
        zzzInsereBarra(parPosicaoBarra, parMargemSuperior, zzzTamanhoBarra(parResolucao, "1"), parTamanho)
        parPosicaoBarra = parPosicaoBarra + zzzTamanhoBarra(parResolucao, "1")
        parPosicaoBarra = parPosicaoBarra + zzzTamanhoBarra(parResolucao, "2")
        zzzInsereBarra(parPosicaoBarra, parMargemSuperior, zzzTamanhoBarra(parResolucao, "3"), parTamanho)
        parPosicaoBarra = parPosicaoBarra + zzzTamanhoBarra(parResolucao, "3")
        parPosicaoBarra = parPosicaoBarra + zzzTamanhoBarra(parResolucao, "2")

        Return parPosicaoBarra
    End Function

    ''' <summary>
    ''' Draws two narrow bars, each followed by a narrow space, and returns the X just past them. At
    ''' resolution 1 that is four BCD_REG_BAR_1 widths.
    ''' </summary>
    Private Function zzzInicioCodigoBarrasRegular(ByVal parPosicaoBarra As Double, ByVal parMargemSuperior As Double, ByVal parTamanho As Double, ByVal parResolucao As Double) As Double

        zzzInsereBarraRegular(parPosicaoBarra, parMargemSuperior, zzzTamanhoBarraRegular(parResolucao, "1"), parTamanho)
        parPosicaoBarra = parPosicaoBarra + zzzTamanhoBarraRegular(parResolucao, "1")
        parPosicaoBarra = parPosicaoBarra + zzzTamanhoBarraRegular(parResolucao, "1")
        zzzInsereBarraRegular(parPosicaoBarra, parMargemSuperior, zzzTamanhoBarraRegular(parResolucao, "1"), parTamanho)
        parPosicaoBarra = parPosicaoBarra + zzzTamanhoBarraRegular(parResolucao, "1")
        parPosicaoBarra = parPosicaoBarra + zzzTamanhoBarraRegular(parResolucao, "1")

        Return parPosicaoBarra
    End Function

    ''' <summary>
    ''' Fills a bar parLinha units wide with vertical strokes one unit apart, each running from
    ''' parMargemSuperior down by parTamanho.
    ''' </summary>
    Private Sub zzzInsereBarra(ByVal parMargemEsquerda As Double, ByVal parMargemSuperior As Double, ByVal parLinha As Double, ByVal parTamanho As Double)
        Dim X As Short

        ' Rejects any bar whose left or right edge falls outside 0 to LarguraPagina, raising
        ' through zzzThrow before anything is drawn.
        If parMargemEsquerda < 0 Or parMargemEsquerda > Me.LarguraPagina Or parMargemEsquerda + parLinha > Me.LarguraPagina Then
            zzzThrow("Linha fora de impressão.")
        End If
        ' One stroke per unit of width. A bar of width 3 gives strokes at X, X+1 and X+2, and the
        ' 0.85 line width keeps neighbouring strokes from leaving gaps.
        For X = 0 To parLinha - 1
            Me.ConfiguraLarguraLinha() = 0.85
            Call Me.DesenhaLinha(parMargemEsquerda + X, parMargemSuperior, parMargemEsquerda + X, parMargemSuperior + parTamanho)
        Next
    End Sub

    ''' <summary>
    ''' Same bounds rule as zzzInsereBarra, but the bar is built from strokes BCD_REG_BAR_1 wide,
    ''' placed BCD_REG_BAR_1 apart.
    ''' </summary>
    Private Sub zzzInsereBarraRegular(ByVal parMargemEsquerda As Double, ByVal parMargemSuperior As Double, ByVal parLinha As Double, ByVal parTamanho As Double)
        Dim X As Short

        If parMargemEsquerda < 0 Or parMargemEsquerda > Me.LarguraPagina Or parMargemEsquerda + parLinha > Me.LarguraPagina Then
            zzzThrow("Linha fora de impressão.")
        End If
        ' The stroke count is the width divided by BCD_REG_BAR_1. A bar of 3 * BCD_REG_BAR_1 gives
        ' strokes at offsets 0, 1 and 2 times BCD_REG_BAR_1.
        For X = 0 To CDbl(parLinha / BCD_REG_BAR_1) - 1
            Me.ConfiguraLarguraLinha() = BCD_REG_BAR_1
            Call Me.DesenhaLinha(parMargemEsquerda + (X * BCD_REG_BAR_1), parMargemSuperior, parMargemEsquerda + (X * BCD_REG_BAR_1), parMargemSuperior + parTamanho)
        Next
    End Sub

    ''' <summary>
    ''' parImagem is 1-based against the 0-based glfArrayImagens. suConteudo holds the JPEG data, passed
    ''' through DCTDecode unchanged, so /Length is its character count and each character must stand
    ''' for one byte.
    ''' </summary>
    Private Sub zzzInsereImagem(ByVal parImagem As Short)
        Dim aryString As String

        ' An out-of-range parImagem, such as 0, fails here before any object number is used.
        aryString = glfArrayImagens(parImagem - 1).suConteudo

        ' Takes a new object number, so each image becomes its own numbered object.
        glfNumeroObjetoAtual += 1
        glfObjetoStream = ""
        Call zzzImprimeStream(glfObjetoStream, glfNumeroObjetoAtual & " 0 obj")
        Call zzzImprimeStream(glfObjetoStream, "<<")
        Call zzzImprimeStream(glfObjetoStream, "/Type /XObject")
        Call zzzImprimeStream(glfObjetoStream, "/Subtype /Image")
        Call zzzImprimeStream(glfObjetoStream, "/Filter [/DCTDecode ]")
        Call zzzImprimeStream(glfObjetoStream, "/Width " & glfArrayImagens(parImagem - 1).suLargura)
        Call zzzImprimeStream(glfObjetoStream, "/Height " & glfArrayImagens(parImagem - 1).suAltura)
        Call zzzImprimeStream(glfObjetoStream, "/ColorSpace /" & glfArrayImagens(parImagem - 1).suEspacoCor)
        Call zzzImprimeStream(glfObjetoStream, "/BitsPerComponent " & glfArrayImagens(parImagem - 1).suBitsComponente)
        Call zzzImprimeStream(glfObjetoStream, "/Length " & VB6Methods.Len6(glfArrayImagens(parImagem - 1).suConteudo))
        ' The /Name is built from the 1-based parImagem, so image 1 becomes /ImgJPEG1.
        Call zzzImprimeStream(glfObjetoStream, "/Name /ImgJPEG" & CStr(parImagem))
        Call zzzImprimeStream(glfObjetoStream, ">>")
        Call zzzImprimeStream(glfObjetoStream, "stream")

        Call zzzImprimeStream(glfObjetoStream, aryString)
        Call zzzImprimeStream(glfObjetoStream, "endstream")
        Call zzzImprimeStream(glfObjetoStream, "endobj")

        ' The finished object goes to zzzImprimeObjeto; nothing is kept in glfObjetoStream for
        ' later calls.
        Call zzzImprimeObjeto(glfObjetoStream)
    End Sub

    ''' <summary>
    ''' Registers a clickable rectangle on the current page. A nonzero parLink is stored as the
    ''' target; otherwise parTexto is.
    ''' </summary>
    Private Sub zzzInsereLink(ByVal parMargemEsquerda As Double, ByVal parMargemSuperior As Double, ByVal parLargura As Short, ByVal parAltura As Short, _
                                  ByVal parTexto As String, Optional ByVal parLink As Object = 0)

        ' glfLinkPagina is a running count that also serves as the 1-based slot of this link in
        ' glfListaLinks and glfArrayListaLinksPagina.
        glfLinkPagina += 1
        VB6ArrayMethods.RedimPreserve6(glfListaLinks, New Integer() {0, glfLinkPagina - 1})
        ' Each glfListaLinks entry holds page number, top position and parLink, in that order.
        glfListaLinks(glfLinkPagina - 1) = VB6Methods.Array6(New Object() {glfNumeroPagina, parMargemSuperior, parLink})
        ' parLink is an Object defaulting to 0, so omitting it chooses the text branch.
        If parLink <> 0 Then
            ' The rectangle is scaled by glfUnidadeMedidaPadrao, and its Y is flipped against the
            ' page height: height 842, unit 1, top 100 gives 742. glfArrayListaLinksPagina is not
            ' resized here, so it must already have room for this page and link index.
            glfArrayListaLinksPagina(glfNumeroPagina - 1, glfLinkPagina - 1) = VB6Methods.Array6(New Object() {parMargemEsquerda * glfUnidadeMedidaPadrao, _
                  glfAlturaPagina(glfPaginaIndex - 1) - (parMargemSuperior * glfUnidadeMedidaPadrao), (parLargura * glfUnidadeMedidaPadrao), _
                  (parAltura * glfUnidadeMedidaPadrao), parLink})

        Else
            glfArrayListaLinksPagina(glfNumeroPagina - 1, glfLinkPagina - 1) = VB6Methods.Array6(New Object() {parMargemEsquerda * glfUnidadeMedidaPadrao, _
                  glfAlturaPagina(glfPaginaIndex - 1) - (parMargemSuperior * glfUnidadeMedidaPadrao), (parLargura * glfUnidadeMedidaPadrao), _
                  (parAltura * glfUnidadeMedidaPadrao), parTexto})
        End If
        ' Both per-page arrays grow to the current page count. glfArrayLinks records the link
        ' count reached when this page last added a link.
        VB6ArrayMethods.RedimPreserve6(glfListaLinksPagina, New Integer() {0, glfNumeroPagina - 1})
        VB6ArrayMethods.RedimPreserve6(glfArrayLinks, New Integer() {0, glfNumeroPagina - 1})
        glfListaLinksPagina(glfNumeroPagina - 1) = True
        glfArrayLinks(glfNumeroPagina - 1) = glfLinkPagina
    End Sub

    ''' <summary>
    ''' Appends a PDF line-to ("l") to glfTemporarioStream. With unit 2, page height 842, X 10 and Y
    ''' 20, it writes "20.00 802.00 l" if zzzFormataDouble gives two decimals.
    ''' </summary>
    Private Function zzzLinha(ByVal parX As Double, ByVal parY As Double)

        Call zzzImprimeStream(glfTemporarioStream, zzzFormataDouble(parX * glfUnidadeMedidaPadrao, 2) & " " & zzzFormataDouble(glfAlturaPagina(glfPaginaIndex - 1) - (parY * glfUnidadeMedidaPadrao), 2) & " l")
    End Function

    ''' <summary>
    ''' Left-pads parString with zeros to ten characters, so "1234" becomes "0000001234". Strings of
    ''' ten or more characters are returned unchanged because the loop then runs zero times.
    ''' </summary>
    Private Function zzzObtemNumeroOffSet(ByVal parString As String) As String
        Dim numero As Integer
        Dim contador As Integer

        numero = VB6Methods.Len6(parString)
        For contador = 1 To 10 - numero
            zzzObtemNumeroOffSet = zzzObtemNumeroOffSet & "0"
        Next
        zzzObtemNumeroOffSet = zzzObtemNumeroOffSet & parString
    End Function

    ''' <summary>
    ''' Splits a packed colour with red in the low byte, green in the middle byte and blue in the
    ''' high byte. 197121 = 3*65536 + 2*256 + 1 gives B=3, G=2, R=1.
    ''' </summary>
    Private Function zzzObtemRGB(ByVal parCor As Integer) As tyfRGB

        zzzObtemRGB.suCorB = Int(parCor / 65536)
        zzzObtemRGB.suCorG = Int((parCor - zzzObtemRGB.suCorB * 65536) / 256)
        zzzObtemRGB.suCorR = parCor - (zzzObtemRGB.suCorB * 65536) - (zzzObtemRGB.suCorG * 256)
    End Function

    ''' <summary>
    ''' Computes a check pattern by weighting each two-character pair's index by its 1-based
    ''' position, adding 105, and taking the sum mod 103 as an index into glfArrayValorChar.
    ''' </summary>
    Private Function zzzObtemValorChar(ByVal parCodigoBarras As String) As String
        Dim llxL As Short
        Dim contSoma As Short
        Dim valorChave As Short
        Dim valorSoma As Short

        contSoma = 0
        ' Worked case: if zzzIndexChar gives 12 and 34 for "12" and "34", the sum is 105 + 12*1 +
        ' 34*2 = 185. The sum is held in a Short, so it must stay within 32767.
        valorSoma = 105
        For llxL = 0 To VB6Methods.Len6(parCodigoBarras) - 1 Step 2
            contSoma = contSoma + 1
            valorSoma = valorSoma + (zzzIndexChar(Mid(parCodigoBarras, llxL + 1, 2)) * contSoma)
        Next
        ' 185 mod 103 = 82, so the example returns glfArrayValorChar(82). Any result falls in 0 to
        ' 102, which fits the six-digit table but not the 100-entry regular one.
        valorChave = valorSoma Mod 103
        zzzObtemValorChar = glfArrayValorChar(valorChave)
    End Function

    ''' <summary>
    ''' Same conversion as zzzLinha, but writes a move-to ("m") that starts a new subpath.
    ''' </summary>
    Private Function zzzPonto(ByVal parX As Double, ByVal parY As Double)

        Call zzzImprimeStream(glfTemporarioStream, zzzFormataDouble(parX * glfUnidadeMedidaPadrao, 2) & " " & zzzFormataDouble(glfAlturaPagina(glfPaginaIndex - 1) - (parY * glfUnidadeMedidaPadrao), 2) & " m")
    End Function

    ''' <summary>
    ''' Returns a filled-rectangle ("re f") command for an underline under parString in the current
    ''' font, without writing it anywhere.
    ''' </summary>
    Private Function zzzSublinhado(ByVal parCelula As Boolean, ByVal parString As String, ByVal parX As Double, ByVal parY As Double) As String
        Dim LarguraTotal As String
        Dim blank As Short
        Dim PosicaoXInteiro As Short
        Dim posicaoY As String
        Dim alturaLinhaZero As String
        Dim alturaLinha As String
        Dim Comando As String
        Dim posicaoX As String
        Dim comprimento As String
        Dim altura As String


        LarguraTotal = ""
        Comando = ""
        posicaoY = ""
        alturaLinhaZero = ""
        alturaLinha = ""
        posicaoX = ""
        comprimento = ""
        altura = ""


        blank = zzzContaCaracteres(parString, " ") ' Calcula o numero de espacos em branco.
        ' Width is the text width plus one extra space width per blank, plus glfLarguraString per
        ' blank. When glfLarguraString is nonzero, it also subtracts one glfMargemCelula per blank
        ' plus one.
        LarguraTotal = LarguraString(parString, glfNomeFonte, glfTamanhoFonte) + blank * LarguraString(" ", glfNomeFonte, glfTamanhoFonte) + glfLarguraString * blank - (If(glfLarguraString <> 0, (blank + 1) * glfMargemCelula, 0))

        ' Assigning to a Short rounds the X to a whole number.
        PosicaoXInteiro = parX + glfMargemEsquerda * glfUnidadeMedidaPadrao

        ' Flips parY against the page height, shifted by the width of "up" scaled to the font
        ' size, then lowered by 2.
        posicaoY = (glfAlturaPagina(glfPaginaIndex - 1) - (parY - LarguraString("up", glfNomeFonte, glfTamanhoFonte) / 1000 * glfTamanhoFonte)) - 2
        ' Thickness grows with the underline's width and is negative, so the rectangle extends
        ' downward from its Y: a width of 100 gives -0.20.
        alturaLinhaZero = -0.002 * CDbl(LarguraTotal)

        alturaLinha = zzzFormataDouble(alturaLinhaZero, 2)

        ' The cell branch uses parX and parY as given, with no margin, unit scaling or page flip,
        ' drops one glfMargemCelula from the width and lowers Y by 3.
        If Not parCelula Then
            comprimento = zzzFormataDouble(LarguraTotal, 2)
            posicaoX = zzzFormataDouble(PosicaoXInteiro, 2)
            altura = zzzFormataDouble(posicaoY, 2)

            Comando = posicaoX & " " & altura & " " & comprimento & " " & alturaLinha & " re f"
        Else
            comprimento = zzzFormataDouble(LarguraTotal - glfMargemCelula, 2)
            posicaoX = zzzFormataDouble(parX, 2)
            altura = zzzFormataDouble(parY - 3, 2)
            Comando = posicaoX & " " & altura & " " & comprimento & " " & alturaLinha & " re f"
        End If

        Return Comando
    End Function

    ''' <summary>
    ''' Raises vbObjectError with source "PDF", so callers never continue past a failed check.
    ''' </summary>
    Private Sub zzzThrow(ByVal parDescription As String)

        Err.Raise(vbObjectError, "PDF", parDescription)
    End Sub

    ''' <summary>
    ''' Converts one pattern digit to a width: digit times parResolucao, so "3" at 1.5 gives 4.5.
    ''' Digits other than 1 to 4 count as 0.
    ''' </summary>
    Private Function zzzTamanhoBarra(ByVal parResolucao As Double, ByVal parChar As String) As Double

        Select Case parChar
            Case "1"
                zzzTamanhoBarra = 1 * parResolucao
            Case "2"
                zzzTamanhoBarra = 2 * parResolucao
            Case "3"
                zzzTamanhoBarra = 3 * parResolucao
            Case "4"
                zzzTamanhoBarra = 4 * parResolucao
            Case Else
                zzzTamanhoBarra = 0
        End Select
    End Function

    ''' <summary>
    ''' Only "1" and "3" have widths; any other character gives 0, which zzzInsereBarraRegular turns
    ''' into zero strokes.
    ''' </summary>
    Private Function zzzTamanhoBarraRegular(ByVal parResolucao As Double, ByVal parChar As String) As Double

        Select Case parChar
            Case "1"
                zzzTamanhoBarraRegular = BCD_REG_BAR_1 * parResolucao
            Case "3"
                zzzTamanhoBarraRegular = BCD_REG_BAR_3 * parResolucao
            Case Else
                zzzTamanhoBarraRegular = 0
        End Select
    End Function

    ''' <summary>
    ''' Returns the total width of a barcode from the six-digit table: start, data, check pattern
    ''' and end. The accumulators are Short, so each partial sum is rounded to a whole number.
    ''' </summary>
    Private Function zzzTamanhoCodigoBarras(ByVal parResolucao As Double, ByVal parCodigoBarras As String) As Double
        Dim i As Short
        Dim incI As Short
        Dim valorChar As String
        Dim contBarraSoma As Short
        Dim contBarraIniFim As Short
        Dim TamanhoInicial As Short
        Dim TamanhoFim As Short
        Dim indexChar As Short

        ' An empty code has width 0 and skips the table lookups entirely.
        If parCodigoBarras = "" Then
            zzzTamanhoCodigoBarras = 0
            Exit Function
        End If
        ' Odd lengths are refused because data is read two characters at a time.
        If VB6Methods.Len6(parCodigoBarras) Mod 2 <> 0 Then zzzThrow("O tipo de código de barras aceita somente valores em pares.")
        valorChar = ""
        For incI = 0 To VB6Methods.Len6(parCodigoBarras) - 1 Step 2
            indexChar = zzzIndexChar(Mid(parCodigoBarras, incI + 1, 2))
            valorChar = glfArrayValorChar(indexChar)
            ' Adds all six bar and space widths of the pair's pattern.
            contBarraSoma = contBarraSoma + zzzTamanhoBarra(parResolucao, Mid(valorChar, 1, 1))
            contBarraSoma = contBarraSoma + zzzTamanhoBarra(parResolucao, Mid(valorChar, 2, 1))
            contBarraSoma = contBarraSoma + zzzTamanhoBarra(parResolucao, Mid(valorChar, 3, 1))
            contBarraSoma = contBarraSoma + zzzTamanhoBarra(parResolucao, Mid(valorChar, 4, 1))
            contBarraSoma = contBarraSoma + zzzTamanhoBarra(parResolucao, Mid(valorChar, 5, 1))
            contBarraSoma = contBarraSoma + zzzTamanhoBarra(parResolucao, Mid(valorChar, 6, 1))
        Next
        ' The check pattern comes from zzzObtemValorChar, so this width depends on the same
        ' weighted sum the barcode itself uses.
        valorChar = zzzObtemValorChar(parCodigoBarras)

        For i = 0 To 5
            contBarraIniFim = contBarraIniFim + zzzTamanhoBarra(parResolucao, Mid(valorChar, i + 1, 1))
        Next
        ' Start is 11 units, matching the 2+1+1+2+3+2 that zzzInicioCodigoBarras advances, and the
        ' end is 13 units, both scaled by parResolucao.
        TamanhoInicial = 4 * parResolucao + 3 * parResolucao + 4 * parResolucao
        TamanhoFim = 4 * parResolucao + 3 * parResolucao + 6 * parResolucao

        ' Example at resolution 1 for "1234", if zzzIndexChar maps pairs to their numbers:
        ' patterns 12 and 34 are 11 units each, check pattern 82 is 11, so the total is 11 + 22 +
        ' 11 + 13 = 57.
        zzzTamanhoCodigoBarras = TamanhoInicial + contBarraSoma + contBarraIniFim + TamanhoFim
    End Function
End Class
