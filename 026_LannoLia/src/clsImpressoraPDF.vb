' Implements the program's printer interface by drawing into a PDF document held in a clsPDF
' object. Callers work in their chosen scale mode; each coordinate, size and page dimension goes
' through the zzzParaPontos helpers into points before reaching the PDF object, and through the
' zzzParaEscala helpers back on reads, using a hidden form's ScaleX and ScaleY. Most setters store
' a value in a glf field and push it to the PDF object at once. Inicializa sets the defaults and
' opens the document, so it comes before any drawing. EndDoc closes the document, and Dispose
' releases the PDF object and unloads the form.
Imports System.Drawing.Imaging
Imports iTextSharp.text.pdf
Imports VBLibrary
Imports VBLibrary.VBRUN

Friend Class clsImpressoraPDF
    Implements clsImpressora
    Implements IDisposable

    ''' <summary>
    ''' Reported as both the device name and the driver name.
    ''' </summary>
    Private Const NOME_IMPRESSORA_PDF As String = "clsImpressoraPDF"
    Private Const TAXA_PONTOS_MILIMETROS As Double = 2.834643

    Private Property clsImpressora_ColorMode As Short Implements clsImpressora.ColorMode
        Get
            Return glfColorMode
        End Get
        Set(ByVal value As Short)
            glfColorMode = value
        End Set
    End Property

    Private Property clsImpressora_Copies As Short Implements clsImpressora.Copies
        Get
            Return glfCopies
        End Get
        Set(ByVal value As Short)
            glfCopies = value
        End Set
    End Property

    Private Property clsImpressora_CurrentX As Single Implements clsImpressora.CurrentX
        Get
            ' CurrentX is kept in points inside the PDF object, so it is converted to the caller's
            ' scale mode on read and back to points on write.
            Return zzzParaEscalaX(glfPDF.CurrentX)
        End Get
        Set(ByVal value As Single)
            glfPDF.CurrentX = zzzParaPontosX(value)
        End Set
    End Property

    Private Property clsImpressora_CurrentY As Single Implements clsImpressora.CurrentY
        Get
            Return zzzParaEscalaY(glfPDF.CurrentY)
        End Get
        Set(ByVal value As Single)
            glfPDF.CurrentY = zzzParaPontosY(value)
        End Set
    End Property

    Private Property clsImpressora_DefaultPrinter As Object Implements clsImpressora.DefaultPrinter
        Get
            Return Nothing
        End Get
        Set(ByVal value As Object)
        End Set
    End Property

    ' A PDF file has no printer to choose: the name is not used, as in the DefaultPrinter setter above.
    Private Sub clsImpressora_SetDefaultPrinterByName(ByVal parNome As String) Implements clsImpressora.SetDefaultPrinterByName
    End Sub

    Private ReadOnly Property clsImpressora_DeviceName As String Implements clsImpressora.DeviceName
        Get
            Return NOME_IMPRESSORA_PDF
        End Get
    End Property

    Private Property clsImpressora_DrawMode As Short Implements clsImpressora.DrawMode
        Get
            Return glfDrawMode
        End Get
        Set(ByVal value As Short)
            glfDrawMode = value
        End Set
    End Property

    Private Property clsImpressora_DrawStyle As Short Implements clsImpressora.DrawStyle
        Get
            Return glfDrawStyle
        End Get
        Set(ByVal value As Short)
            ' Codes 0, 1, 3 and 4 map to a PDF line style. Code 2 and every other value fall back
            ' to a continuous line, but the raw code is still stored and returned by the getter.
            Select Case value
                Case 0
                    glfPDF.ConfiguraEstiloLinha = enuEstiloLinha.suContinuo
                Case 1
                    glfPDF.ConfiguraEstiloLinha = enuEstiloLinha.suTracejado1
                Case 3
                    glfPDF.ConfiguraEstiloLinha = enuEstiloLinha.suTracejado2
                Case 4
                    glfPDF.ConfiguraEstiloLinha = enuEstiloLinha.suTracejado3
                Case Else
                    glfPDF.ConfiguraEstiloLinha = enuEstiloLinha.suContinuo
            End Select
            glfDrawStyle = value
        End Set
    End Property

    Private Property clsImpressora_DrawWidth As Short Implements clsImpressora.DrawWidth
        Get
            Return glfDrawWidth
        End Get
        Set(ByVal value As Short)
            glfPDF.ConfiguraLarguraLinha = value
            glfDrawWidth = value
        End Set
    End Property

    Private ReadOnly Property clsImpressora_DriverName As String Implements clsImpressora.DriverName
        Get
            Return NOME_IMPRESSORA_PDF
        End Get
    End Property

    Private Property clsImpressora_Duplex As Short Implements clsImpressora.Duplex
        Get
            Return glfDuplex
        End Get
        Set(ByVal value As Short)
            glfDuplex = value
        End Set
    End Property

    Private Sub clsImpressora_EndDoc() Implements clsImpressora.EndDoc
        ' The open page is finished before the document is closed.
        glfPDF.FinalizaPagina()
        glfPDF.FinalizaDocumento()
    End Sub

    Private Sub clsImpressora_Escala(ByVal X1 As Single, ByVal Y1 As Single, ByVal X2 As Single, ByVal Y2 As Single) Implements clsImpressora.Escala
    End Sub

    Private Property clsImpressora_FillColor As Integer Implements clsImpressora.FillColor
        Get
            Return glfFillColor
        End Get
        Set(ByVal value As Integer)
            glfPDF.ConfiguraCorDesenho = value
            glfFillColor = value
        End Set
    End Property

    Private Property clsImpressora_FillStyle As Short Implements clsImpressora.FillStyle
        Get
            Return glfFillStyle
        End Get
        Set(ByVal value As Short)
            glfFillStyle = value
        End Set
    End Property

    Private Property clsImpressora_Font As Font Implements clsImpressora.Font
        Get
            Return glfFont
        End Get
        Set(ByVal value As Font)
            ' Only the name is taken from the given Font. Size, bold and italic come from the
            ' current state through the FontName setter.
            clsImpressora_FontName = value.Name
        End Set
    End Property

    Private Property clsImpressora_FontBold As Boolean Implements clsImpressora.FontBold
        Get
            Return glfFontBold
        End Get
        Set(ByVal value As Boolean)
            ' The new value is passed explicitly because glfFontBold is only stored after the PDF
            ' font has been reconfigured. FontItalic and FontSize follow the same order.
            zzzConfiguraFonte(clsImpressora_FontName, clsImpressora_FontSize, value, clsImpressora_FontItalic)
            glfFontBold = value
        End Set
    End Property

    Private ReadOnly Property clsImpressora_FontCount As Short Implements clsImpressora.FontCount
        Get
            ' Matches the five names returned by the indexed FontName, for indexes 0 to 4.
            Return 5
        End Get
    End Property

    Private Property clsImpressora_FontItalic As Boolean Implements clsImpressora.FontItalic
        Get
            Return glfFontItalic
        End Get
        Set(ByVal value As Boolean)
            zzzConfiguraFonte(clsImpressora_FontName, clsImpressora_FontSize, clsImpressora_FontBold, value)
            glfFontItalic = value
        End Set
    End Property

    Private Property clsImpressora_FontName As String Implements clsImpressora.FontName
        Get
            ' The name comes from glfFont, which zzzConfiguraFonte renames to a standard PDF font.
            ' After a barcode name is set, this getter therefore returns "Courier New" while
            ' glfFonteCodigoBarras holds the barcode name.
            Return glfFont.Name
        End Get
        Set(ByVal value As String)
            zzzConfiguraFonte(value, clsImpressora_FontSize, clsImpressora_FontBold, clsImpressora_FontItalic)
            ' A barcode font name is remembered in glfFonteCodigoBarras, which makes Imprime draw
            ' a barcode instead of text. Any other name clears it. The comparison ignores case.
            If StrComp(value, "Código Barras 128 M", vbTextCompare) = 0 Or StrComp(value, "CódigoBarras", vbTextCompare) = 0 Then
                glfFonteCodigoBarras = value
            Else
                glfFonteCodigoBarras = ""
            End If
        End Set
    End Property

    Private ReadOnly Property clsImpressora_FontName(ByVal parIndice As Short) As String Implements clsImpressora.FontName
        Get
            ' The standard PDF fonts known to zzzConfiguraFonte. An index outside 0 to 4 gives an
            ' empty string.
            Select Case parIndice
                Case 0
                    Return "Arial"
                Case 1
                    Return "Courier New"
                Case 2
                    Return "Times New Roman"
                Case 3
                    Return "Symbol"
                Case 4
                    Return "ZapfDingbats"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Private Property clsImpressora_FontSize As Single Implements clsImpressora.FontSize
        Get
            Return glfFontSize
        End Get
        Set(ByVal value As Single)
            ' The barcode height follows the font size minus a fixed offset, converted from the
            ' caller's scale to points. It is computed before the font is reconfigured and is only
            ' refreshed when this setter runs.
            glfAturaCodigoBarras = zzzParaPontosX(CSng(value - 1.9842500999999997))
            zzzConfiguraFonte(clsImpressora_FontName, value, clsImpressora_FontBold, clsImpressora_FontItalic)
            glfFontSize = value
        End Set
    End Property

    Private Property clsImpressora_FontStrikethru As Boolean Implements clsImpressora.FontStrikethru
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Private Property clsImpressora_FontTransparent As Boolean Implements clsImpressora.FontTransparent
        Get
            Return glfFontTransparent
        End Get
        Set(ByVal value As Boolean)
            glfFontTransparent = value
        End Set
    End Property

    Private Property clsImpressora_FontUnderline As Boolean Implements clsImpressora.FontUnderline
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Private Property clsImpressora_ForeColor As Integer Implements clsImpressora.ForeColor
        Get
            Return glfForeColor
        End Get
        Set(ByVal value As Integer)
            glfPDF.ConfiguraCorTexto = value
            glfForeColor = value
        End Set
    End Property

    Private ReadOnly Property clsImpressora_hDC As Integer Implements clsImpressora.hDC
        Get
            Return 0
        End Get
    End Property

    Private Property clsImpressora_Height As Integer Implements clsImpressora.Height
        Get
            ' Works in twips regardless of ScaleMode: the page height in points is multiplied by
            ' 20, so a 842-point page reads as 16840.
            Return glfForm.ScaleY(glfPDF.AlturaPagina, ScaleModeConstants.vbPoints, ScaleModeConstants.vbTwips)
        End Get
        Set(value As Integer)
            glfPDF.AlturaPagina = glfForm.ScaleY(value, ScaleModeConstants.vbTwips, ScaleModeConstants.vbPoints)
        End Set
    End Property

    Private Sub clsImpressora_Imprime(parConteudo As Object, Optional parNovaLinhaDepois As Boolean = True) Implements clsImpressora.Imprime
        Dim s() As String
        Dim Contador As Short
        Dim parFontHeight As Single

        ' Barcode branch. The barcode font chosen through FontName decides whether the content is
        ' drawn as a barcode or printed as text.
        If StrComp(glfFonteCodigoBarras, "Código Barras 128 M", vbTextCompare) = 0 Or StrComp(glfFonteCodigoBarras, "CódigoBarras", vbTextCompare) = 0 Then
            ' Skips a repeat call with the same content at the same X position right after a
            ' barcode, so the same barcode is not drawn twice on top of itself.
            If glfImprimiuCodigoBarras And glfConteudoAnterior = parConteudo And glfXAnterior = glfPDF.CurrentX Then
                GoTo Saida
            End If
            glfImprimiuCodigoBarras = True
            glfConteudoAnterior = parConteudo
            glfXAnterior = glfPDF.CurrentX
            ' Both X and Y are shifted by an amount based on the font size of the last text
            ' printed, not the barcode font size. The offset is already in points, so it is added
            ' to the PDF position directly.
            glfPDF.CurrentX += zzzDeslocaCodigoBarras(glfFontSizeAnterior)
            glfPDF.CurrentY += zzzDeslocaCodigoBarras(glfFontSizeAnterior)
            If StrComp(glfFonteCodigoBarras, "Código Barras 128 M", vbTextCompare) = 0 Then
                glfPDF.ImprimeCodigoBarras(enuCodigoBarrasPDF.suCodigoBarras128C, 0, glfPDF.CurrentX, glfPDF.CurrentY, glfAturaCodigoBarras, parConteudo)
            ElseIf StrComp(glfFonteCodigoBarras, "CódigoBarras", vbTextCompare) = 0 Then
                glfPDF.ImprimeCodigoBarras(enuCodigoBarrasPDF.suCodigoBarrasRegular, 0, glfPDF.CurrentX, glfPDF.CurrentY, glfAturaCodigoBarras, parConteudo)
            End If
            ' An empty line is printed after the barcode through the same ImprimeLinha call used
            ' for text.
            glfPDF.ImprimeLinha("", 0, 0)
        Else
            glfImprimiuCodigoBarras = False
            ' Records the text font size so that a later barcode can compute its offset from it.
            glfFontSizeAnterior = clsImpressora_FontSize
            parFontHeight = zzzTextHeightWidth("R", True)
            ' Moves down by one line height (the height of "R" plus 5%) before printing, so
            ' CurrentY is at the line's lower edge during ImprimeLinha.
            glfPDF.CurrentY += parFontHeight
            ' InStr returns the position of the first line break, or 0 when there is none. Any
            ' nonzero position selects the multi-line path.
            If InStr(1, parConteudo, vbNewLine) Then
                s = Split(parConteudo, vbNewLine)
                For Contador = 0 To UBound(s)
                    Call glfPDF.ImprimeLinha(s(Contador), 0, 0)
                    ' Each line of multi-line content restarts at the left edge.
                    glfPDF.CurrentX = 0
                Next
            Else
                Call glfPDF.ImprimeLinha(parConteudo, 0, 0)
            End If
            ' Past the page height a new page is started. Otherwise the earlier downward step is
            ' undone, leaving Y wherever ImprimeLinha moved it.
            If glfPDF.CurrentY > glfPDF.AlturaPagina Then
                Call glfPDF.FinalizaPagina()
                Call glfPDF.NovaPagina()
            Else
                glfPDF.CurrentY -= parFontHeight
            End If
        End If
        ' Every call ends with X at the left edge, whichever branch ran.
        glfPDF.CurrentX = 0

Saida:
    End Sub

    Private Sub clsImpressora_KillDoc() Implements clsImpressora.KillDoc
        ' Closes the document without finishing the open page first, unlike EndDoc.
        glfPDF.FinalizaDocumento()
    End Sub

    Private Sub clsImpressora_Line(ByVal Step1 As Boolean, ByVal X1 As Single, ByVal Y1 As Single, ByVal Step2 As Boolean, ByVal X2 As Single, ByVal Y2 As Single, Optional ByVal Color As Integer = &H80000000, Optional ByVal B As Boolean = False, Optional ByVal F As Boolean = False) Implements clsImpressora.Line
        ' Line and Linha are the same operation under two interface names.
        clsImpressora_Linha(Step1, X1, Y1, Step2, X2, Y2, Color, B, F)
    End Sub

    Private Sub clsImpressora_Linha(ByVal Step1 As Boolean, ByVal X1 As Single, ByVal Y1 As Single, ByVal Step2 As Boolean, ByVal X2 As Single, ByVal Y2 As Single, Optional ByVal Color As Integer = &H80000000, Optional ByVal B As Boolean = False, Optional ByVal F As Boolean = False) Implements clsImpressora.Linha
        Dim parCor As Integer
        Dim parFillColor As Integer
        Dim parCorLinha As Integer

        ' The value &H80000000 is the marker for "no colour given", so the current ForeColor is
        ' used instead.
        If Color = &H80000000 Then
            parCor = clsImpressora_ForeColor
        Else
            parCor = Color
        End If
        ' For a filled shape, the current fill colour and line colour are saved, and the border
        ' and fill are both drawn in the shape's colour. The saved values are restored after
        ' drawing.
        If F Then
            parFillColor = clsImpressora_FillColor
            parCorLinha = glfCorLinha
            zzzConfiguraCorLinha(parCor)
            glfPDF.ConfiguraCorDesenho = parCor
            glfPDF.ConfiguraModoDesenho = enuModoDesenho.suBordaComDesenho
        End If
        Dim parX1 As Single
        Dim parY1 As Single
        ' With Step1, the first point is relative to the current position in the caller's scale.
        ' With Step2, the second point is relative to the first point. For example, CurrentX 10,
        ' X1 5 and X2 20 with both steps give X 15 to 35.
        If Step1 Then
            parX1 = X1 + clsImpressora_CurrentX
            parY1 = Y1 + clsImpressora_CurrentY
        Else
            parX1 = X1
            parY1 = Y1
        End If
        Dim parX2 As Single
        Dim parY2 As Single
        If Step2 Then
            parX2 = parX1 + X2
            parY2 = parY1 + Y2
        Else
            parX2 = X2
            parY2 = Y2
        End If
        zzzDesenha(parX1, parY1, parX2, parY2, B)
        If F Then
            zzzConfiguraCorLinha(parCorLinha)
            ' Only the PDF object's drawing colour is restored. glfFillColor was never changed, so
            ' FillColor still reads the same.
            glfPDF.ConfiguraCorDesenho = parFillColor
            glfPDF.ConfiguraModoDesenho = enuModoDesenho.suNormalDesenho
        End If
    End Sub

    Private Sub clsImpressora_NewPage() Implements clsImpressora.NewPage
        glfPDF.FinalizaPagina()
        glfPDF.NovaPagina()
    End Sub

    Private Property clsImpressora_Orientation As Short Implements clsImpressora.Orientation
        Get
            Return glfOrientation
        End Get
        Set(ByVal value As Short)
            ' Only codes 1 (portrait) and 2 (landscape) are accepted. Any other value leaves both
            ' the PDF setting and the stored code unchanged.
            If value = 1 Or value = 2 Then
                Select Case value
                    Case 1
                        glfPDF.ConfiguraOrientacaoPagina = enuOrientacaoPDF.suRetratoPDF
                    Case 2
                        glfPDF.ConfiguraOrientacaoPagina = enuOrientacaoPDF.suPaisagemPDF
                End Select
                glfOrientation = value
            End If
        End Set
    End Property

    Private ReadOnly Property clsImpressora_Page As Short Implements clsImpressora.Page
        Get
            Return glfPDF.NumeroPagina
        End Get
    End Property

    Private Sub clsImpressora_PaintPicture(ByVal Picture As System.Drawing.Image, ByVal X1 As Single, ByVal Y1 As Single, Optional ByVal Width1 As Object = "(Missing Value)" & ChrW(11) & ChrW(12), Optional ByVal Height1 As Object = "(Missing Value)" & ChrW(11) & ChrW(12), Optional ByVal X2 As Object = "(Missing Value)" & ChrW(11) & ChrW(12), Optional ByVal Y2 As Object = "(Missing Value)" & ChrW(11) & ChrW(12), Optional ByVal Width2 As Object = "(Missing Value)" & ChrW(11) & ChrW(12), Optional ByVal Height2 As Object = "(Missing Value)" & ChrW(11) & ChrW(12), Optional ByVal Opcode As Object = "(Missing Value)" & ChrW(11) & ChrW(12)) Implements clsImpressora.PaintPicture
        ' Optional arguments that were not passed carry a missing-value marker, which IsMissing6
        ' detects below.
        VB6VariantMethods.FixOptionalParameter6(Width1, Height1, X2, Y2, Width2, Height2, Opcode)
        Dim parArquivoImagem As String

        ' The image reaches the PDF object through a temporary JPEG file, which is deleted once it
        ' has been added.
        parArquivoImagem = supGeraNomeTemporario("jpg", -1)
        Picture.Save(parArquivoImagem, ImageFormat.Jpeg)
        ' A missing width or height is passed on as 0.
        If VB6VariantMethods.IsMissing6(Width1) Then
            Width1 = 0
        End If
        If VB6VariantMethods.IsMissing6(Height1) Then
            Height1 = 0
        End If
        glfPDF.IncluiImage(parArquivoImagem, zzzParaPontosX(X1), zzzParaPontosY(Y1), zzzParaPontosX(Width1), zzzParaPontosY(Height1), enuUnidadeString.suPontos, "")
        Call supExcluiArquivo(parArquivoImagem)
    End Sub

    Private Property clsImpressora_PaperBin As Short Implements clsImpressora.PaperBin
        Get
            Return glfPaperBin
        End Get
        Set(ByVal value As Short)
            glfPaperBin = value
        End Set
    End Property

    Private Property clsImpressora_PaperSize As Short Implements clsImpressora.PaperSize
        Get
            Return glfPaperSize
        End Get
        Set(ByVal value As Short)
            ' Windows paper codes 1, 5, 8, 9 and 11 map to Letter, Legal, A3, A4 and A5. Any other
            ' code gives A4.
            Select Case value
                Case 1
                    glfPDF.ConfiguraFormatoPagina = enuFormatoPagina.suLetter
                Case 5
                    glfPDF.ConfiguraFormatoPagina = enuFormatoPagina.suLegal
                Case 8
                    glfPDF.ConfiguraFormatoPagina = enuFormatoPagina.suA3
                Case 9
                    glfPDF.ConfiguraFormatoPagina = enuFormatoPagina.suA4
                Case 11
                    glfPDF.ConfiguraFormatoPagina = enuFormatoPagina.suA5
                Case Else
                    glfPDF.ConfiguraFormatoPagina = enuFormatoPagina.suA4
            End Select
            ' The stored orientation code is applied again after the format. Inicializa sets
            ' Orientation before PaperSize, so this picks up that orientation.
            glfPDF.ConfiguraOrientacaoPagina = clsImpressora_Orientation
            glfPaperSize = value
        End Set
    End Property

    Private Sub clsImpressora_Ponto(ByVal Step1 As Boolean, ByVal X As Single, ByVal Y As Single, ByVal Color As Integer) Implements clsImpressora.Ponto
        ' The current line colour is saved so that it can be restored after the point is drawn in
        ' its own colour.
        Dim parCorLinha As Integer = glfCorLinha
        If Step1 Then
            X += glfPDF.CurrentX
            Y += glfPDF.CurrentY
        End If
        If Color = &H80000000 Then
            Color = clsImpressora_ForeColor
        End If
        zzzConfiguraCorLinha(Color)
        ' The point is a horizontal segment 0.5 long. X and Y go to DesenhaLinha without the scale
        ' conversion that Linha applies.
        glfPDF.DesenhaLinha(X, Y, X + 0.5, Y)
        zzzConfiguraCorLinha(parCorLinha)
    End Sub

    Private ReadOnly Property clsImpressora_Port As String Implements clsImpressora.Port
        Get
            Return "PDF:"
        End Get
    End Property

    Private Property clsImpressora_PrintQuality As Short Implements clsImpressora.PrintQuality
        Get
            Return glfPrintQuality
        End Get
        Set(ByVal value As Short)
            glfPrintQuality = value
        End Set
    End Property

    Private Property clsImpressora_RightToLeft As Boolean Implements clsImpressora.RightToLeft
        Get
            Return glfRightToLeft
        End Get
        Set(ByVal value As Boolean)
            glfRightToLeft = value
        End Set
    End Property

    Private Property clsImpressora_ScaleHeight As Single Implements clsImpressora.ScaleHeight
        Get
            Return zzzParaEscalaY(glfPDF.AlturaPagina)
        End Get
        Set(ByVal value As Single)
            ' Page height and width follow the caller's scale mode here. Height and Width always
            ' use twips.
            glfPDF.AlturaPagina = zzzParaPontosY(value)
        End Set
    End Property

    Private Property clsImpressora_ScaleLeft As Single Implements clsImpressora.ScaleLeft
        Get
            Return glfForm.ScaleLeft
        End Get
        Set(ByVal value As Single)
            glfForm.ScaleLeft = value
        End Set
    End Property

    Private Property clsImpressora_ScaleMode As Short Implements clsImpressora.ScaleMode
        Get
            Return glfScaleMode
        End Get
        Set(ByVal value As Short)
            ' Changing the scale mode changes how every later coordinate passed to or read from
            ' this class is interpreted.
            glfScaleMode = CType(value, ScaleModeConstants)
        End Set
    End Property

    Private Property clsImpressora_ScaleTop As Single Implements clsImpressora.ScaleTop
        Get
            Return glfForm.ScaleTop
        End Get
        Set(ByVal value As Single)
            glfForm.ScaleTop = value
        End Set
    End Property

    Private Property clsImpressora_ScaleWidth As Single Implements clsImpressora.ScaleWidth
        Get
            Return zzzParaEscalaX(glfPDF.LarguraPagina)
        End Get
        Set(ByVal value As Single)
            glfPDF.LarguraPagina = zzzParaPontosX(value)
        End Set
    End Property

    Private Function clsImpressora_ScaleX(ByVal Width As Single, ByVal FromScale As ScaleModeConstants, ByVal ToScale As ScaleModeConstants) As Single Implements clsImpressora.ScaleX
        Return glfForm.ScaleX(Width, FromScale, ToScale)
    End Function

    Private Function clsImpressora_ScaleY(ByVal Height As Single, ByVal FromScale As ScaleModeConstants, ByVal ToScale As ScaleModeConstants) As Single Implements clsImpressora.ScaleY
        Return glfForm.ScaleY(Height, FromScale, ToScale)
    End Function

    Private Function clsImpressora_TextHeight(ByVal Str As String) As Single Implements clsImpressora.TextHeight
        ' Height ignores the string and comes from the current PDF font. Width measures the string
        ' itself.
        Return zzzParaEscalaY(zzzTextHeightWidth(Str, True))
    End Function

    Private Function clsImpressora_TextWidth(ByVal Str As String) As Single Implements clsImpressora.TextWidth
        Return zzzParaEscalaX(zzzTextHeightWidth(Str, False))
    End Function

    Private Property clsImpressora_TrackDefault As Boolean Implements clsImpressora.TrackDefault
        Get
            Return glfTrackDefault
        End Get
        Set(ByVal value As Boolean)
            glfTrackDefault = value
        End Set
    End Property

    Private ReadOnly Property clsImpressora_TwipsPerPixelX As Single Implements clsImpressora.TwipsPerPixelX
        Get
            ' A fixed value, because no display device is involved.
            Return 2.4
        End Get
    End Property

    Private ReadOnly Property clsImpressora_TwipsPerPixelY As Single Implements clsImpressora.TwipsPerPixelY
        Get
            Return 2.4
        End Get
    End Property

    Private Property clsImpressora_Width As Integer Implements clsImpressora.Width
        Get
            ' In twips like Height: the page width in points is multiplied by 20, so 595 points
            ' reads as 11900.
            Return glfForm.ScaleX(glfPDF.LarguraPagina, ScaleModeConstants.vbPoints, ScaleModeConstants.vbTwips)
        End Get
        Set(value As Integer)
            glfPDF.LarguraPagina = glfForm.ScaleX(value, ScaleModeConstants.vbTwips, ScaleModeConstants.vbPoints)
        End Set
    End Property

    Private Property clsImpressora_Zoom As Integer Implements clsImpressora.Zoom
        Get
            Return glfPDF.TipoZoom
        End Get
        Set(ByVal value As Integer)
            glfPDF.ConfiguraZoom = value
        End Set
    End Property

    ''' <summary>
    ''' Only the name of this font is kept in step with the PDF font. Its size and style stay as
    ''' created.
    ''' </summary>
    Private glfFont As New Font("Arial", 8)
    ''' <summary>
    ''' A hidden form loaded in the constructor and used for unit conversion between scale modes and
    ''' for the text measurement settings.
    ''' </summary>
    Private glfForm As VB6Form = New frmHierarquiaMenus
    ''' <summary>
    ''' Holds the barcode font name while one is selected, and an empty string otherwise. Imprime
    ''' checks it on every call.
    ''' </summary>
    Private glfFonteCodigoBarras As String = ""
    Private glfPDF As New clsPDF
    Private glfConteudoAnterior As String = ""

    ''' <summary>
    ''' Maps a font name to one of the PDF library's standard fonts, picks the style from the bold
    ''' and italic flags, and applies both with the size to the PDF object. Any unrecognised name,
    ''' including a barcode font, becomes Courier.
    ''' </summary>
    Private Sub zzzConfiguraFonte(ByVal parNomeFonte As String, ByVal parTamanhoFonte As Single, ByVal parNegrito As Boolean, ByVal parItalico As Boolean)
        Dim parEstiloFonte As enuEstiloFonte
        Dim parFonte As enuFonte
        Dim parBaseFont As Font

        ' A scratch Font is built only to derive the name that is copied into glfFont.
        parBaseFont = New Font("Arial", 8)
        Select Case parNomeFonte
            Case "Arial"
                parFonte = enuFonte.suArial
            Case "Courier New"
                parFonte = enuFonte.suCourier
            Case "Symbol"
                parFonte = enuFonte.suSymbol
            Case "Times New Roman"
                parFonte = enuFonte.suTimes
            Case "ZapfDingbats"
                parFonte = enuFonte.suZapfdingbats
            Case Else
                parFonte = enuFonte.suCourier
                parNomeFonte = "Courier New"
        End Select
        VB6Support.FontChangeName6(parBaseFont, parNomeFonte)
        If parNegrito And parItalico Then
            parEstiloFonte = enuEstiloFonte.suNegritoItalico
            VB6Support.FontChangeBold6(parBaseFont, True)
            VB6Support.FontChangeItalic6(parBaseFont, True)
        ElseIf parItalico And parNegrito = False Then
            parEstiloFonte = enuEstiloFonte.suItalico
            VB6Support.FontChangeItalic6(parBaseFont, True)
        ElseIf parNegrito And parItalico = False Then
            parEstiloFonte = enuEstiloFonte.suNegrito
            VB6Support.FontChangeBold6(parBaseFont, True)
        Else
            parEstiloFonte = enuEstiloFonte.suNormal
            VB6Support.FontChangeBold6(parBaseFont, False)
            VB6Support.FontChangeItalic6(parBaseFont, False)
        End If
        VB6Support.FontChangeSize6(parBaseFont, parTamanhoFonte)
        VB6Support.FontChangeName6(glfFont, parBaseFont.Name)
        glfPDF.ConfiguraFonte(parFonte, parTamanhoFonte, parEstiloFonte)
    End Sub

    Private glfAturaCodigoBarras As Single

    Private Function zzzDeslocaCodigoBarras(ByVal parTamanhoFonte As Single) As Single
        Dim parFavorDeslocamento As Single
        Dim parFator As Single

        ' A size of zero or less, as before any text has been printed, falls back to the current
        ' font size.
        If parTamanhoFonte <= 0 Then
            parTamanhoFonte = clsImpressora_FontSize
        End If
        ' Sizes 8, 9 and 11 and sizes above 28 use fixed factors in points. For example, size 8
        ' gives 8 × 0.279921 = about 2.24 points.
        If parTamanhoFonte = 8 Then
            zzzDeslocaCodigoBarras = parTamanhoFonte * 0.279921
        ElseIf parTamanhoFonte = 9 Then
            zzzDeslocaCodigoBarras = parTamanhoFonte * 0.2792123
        ElseIf parTamanhoFonte = 11 Then
            zzzDeslocaCodigoBarras = parTamanhoFonte * 0.244488
        ElseIf parTamanhoFonte > 28 Then
            zzzDeslocaCodigoBarras = parTamanhoFonte * 0.070866
        Else
            ' Other sizes start from 0.0875 mm per unit of font size, lowered above size 10. At
            ' size 14, (14-10) Mod 4 is 0, so the factor drops by 0.01 to 0.0775 mm. That is about
            ' 0.2197 points, times 14 gives about 3.08 points. At size 12 the factor drops by
            ' (12-10-1) × 0.0025 to 0.085 mm, giving about 2.89 points.
            parFator = 0.0875
            If parTamanhoFonte > 10 Then
                If CInt(parTamanhoFonte - 10) Mod 4 = 0 Then
                    parFavorDeslocamento = 0.01 * (parTamanhoFonte - 10) / 4
                Else
                    parFavorDeslocamento = (parTamanhoFonte - 10 - 1) * 0.0025
                End If
                parFator -= parFavorDeslocamento
            End If
            zzzDeslocaCodigoBarras = parTamanhoFonte * glfForm.ScaleX(parFator, ScaleModeConstants.vbMillimeters, ScaleModeConstants.vbPoints)
        End If
    End Function

    Private Function zzzTextHeightWidth(ByVal parStr As String, ByVal parHeight As Boolean) As Single
        Dim parFonteOriginal As String = ""

        ' The form is set to points with the current font, so the measurements match the PDF
        ' object's units.
        glfForm.ScaleMode = ScaleModeConstants.vbPoints
        glfForm.FontName = clsImpressora_FontName
        glfForm.FontSize = clsImpressora_FontSize
        If parHeight Then
            ' Height ignores parStr: it is the PDF font's text height plus 5% as line spacing.
            zzzTextHeightWidth = glfPDF.AlturaTexto * 1.05
        Else
            ' For a name outside the five standard fonts, the font is switched to Courier through
            ' the FontName setter while the string is measured. The original name is restored
            ' afterwards through the same setter, which also restores the barcode state.
            If clsImpressora_FontName <> "Arial" And clsImpressora_FontName <> "Courier New" And clsImpressora_FontName <> "Times New Roman" And clsImpressora_FontName <> "Symbol" And clsImpressora_FontName <> "ZapfDingbats" Then
                parFonteOriginal = clsImpressora_FontName
                clsImpressora_FontName = "Courier"
            End If
            zzzTextHeightWidth = CSng(glfPDF.LarguraString(parStr, clsImpressora_FontName, clsImpressora_FontSize))
            If parFonteOriginal <> "" Then
                clsImpressora_FontName = parFonteOriginal
            End If
        End If
    End Function

    ''' <summary>
    ''' Arquivo, PDFA, Titulo, AbrirAposGerarPDF and AssinaDocumento pass straight through to the
    ''' PDF object. The path in Arquivo is where that object writes the document.
    ''' </summary>
    Friend Property Arquivo As String
        Get
            Return glfPDF.EnderecoFisicoDocumento
        End Get
        Set(value As String)
            glfPDF.EnderecoFisicoDocumento = value
        End Set
    End Property

    Friend Property PDFA As Boolean
        Get
            Return glfPDF.PDFA
        End Get
        Set(value As Boolean)
            glfPDF.PDFA = value
        End Set
    End Property

    Friend WriteOnly Property Titulo As String
        Set(value As String)
            glfPDF.Titulo = value
        End Set
    End Property

    Friend WriteOnly Property AbrirAposGerarPDF As Boolean
        Set(value As Boolean)
            glfPDF.AbrirAposGerarPDF = value
        End Set
    End Property

    Friend Property AssinaDocumento As Boolean
        Get
            Return glfPDF.AssinaDocumento
        End Get
        Set(value As Boolean)
            glfPDF.AssinaDocumento = value
        End Set
    End Property

    ''' <summary>
    ''' Fills in the document metadata and viewer settings, then sets the printer defaults. The
    ''' defaults go through the interface setters, so each one also configures the PDF object. The
    ''' document is only opened at the end, after all settings are in place.
    ''' </summary>
    Friend Sub Inicializa()

        glfPDF.AvisaTerminoAquivo = False
        glfPDF.Assunto = ""

        glfPDF.ConfiguraPreferenciaVisao = enuVisaoPDF.suTituloDocumentoMenu
        ' Author, creator and producer are fixed strings.
        glfPDF.Autor = "GARMETIX"
        glfPDF.Criador = "GARMETIX"
        glfPDF.Produtor = "GARMETIX"
        glfPDF.ConfiguraLayout = enuLayout.suPadraoLayout
        glfPDF.UtilizaOutlines = True
        glfPDF.UtilizaThumbs = False
        glfPDF.ConfiguraFonte(enuFonte.suCourier, 10, enuEstiloFonte.suNormal)
        glfPDF.ConfiguraUnidade = enuUnidadeString.suPontos
        glfPDF.CurrentX = 0

        glfColorMode = 2
        glfCopies = 1
        glfDrawMode = 13
        glfDuplex = 1
        glfFillStyle = 1
        glfFontTransparent = True
        glfPaperBin = 7
        glfPrintQuality = -4
        glfRightToLeft = False
        ' Scale mode is set to points first, so the conversions done by the setters that follow
        ' are one-to-one.
        clsImpressora_ScaleMode = ScaleModeConstants.vbPoints
        clsImpressora_DrawStyle = 0
        clsImpressora_DrawWidth = 1
        clsImpressora_FillColor = 0
        ' The size is stored directly before the Font setter runs, so that setter configures Arial
        ' at size 10, replacing the Courier setting made above.
        glfFontSize = 10
        clsImpressora_Font = glfFont
        clsImpressora_ForeColor = 0
        clsImpressora_Orientation = 1
        clsImpressora_PaperSize = 9
        clsImpressora_Zoom = 100

        ' Gives the line colour the same value as the text colour, black.
        zzzConfiguraCorLinha(clsImpressora_ForeColor)
        glfPDF.InicializaDocumento()
    End Sub

    ''' <summary>
    ''' The line colour last sent to the PDF object, so that Linha and Ponto can restore it after
    ''' drawing in another colour.
    ''' </summary>
    Private glfCorLinha As Integer

    Private Sub zzzConfiguraCorLinha(ByVal parCor As Integer)
        glfCorLinha = parCor
        glfPDF.ConfiguraCorLinha = parCor
    End Sub

    ''' <summary>
    ''' Converts both corners to points. With B set, a rectangle is drawn from the first corner with
    ''' width X2-X1 and height Y2-Y1, which are negative when the second corner lies left of or
    ''' above the first. Otherwise a straight line is drawn.
    ''' </summary>
    Private Sub zzzDesenha(ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal B As Boolean)
        X1 = zzzParaPontosX(X1)
        Y1 = zzzParaPontosY(Y1)
        X2 = zzzParaPontosX(X2)
        Y2 = zzzParaPontosY(Y2)
        If B Then
            glfPDF.DesenhaRetangulo(X1, Y1, X2 - X1, Y2 - Y1, "")
        Else
            glfPDF.DesenhaLinha(X1, Y1, X2, Y2)
        End If
    End Sub

    ''' <summary>
    ''' The four helpers convert between points, used inside the PDF object, and the caller's
    ''' current scale mode, through the form's ScaleX and ScaleY.
    ''' </summary>
    Private Function zzzParaEscalaX(ByVal parValor As Single) As Single
        zzzParaEscalaX = glfForm.ScaleX(parValor, ScaleModeConstants.vbPoints, glfScaleMode)
    End Function

    Private Function zzzParaPontosX(ByVal parValor As Single) As Single
        zzzParaPontosX = glfForm.ScaleX(parValor, glfScaleMode, ScaleModeConstants.vbPoints)
    End Function

    Private Function zzzParaEscalaY(ByVal parValor As Single) As Single
        zzzParaEscalaY = glfForm.ScaleY(parValor, ScaleModeConstants.vbPoints, glfScaleMode)
    End Function

    Private Function zzzParaPontosY(ByVal parValor As Single) As Single
        zzzParaPontosY = glfForm.ScaleY(parValor, glfScaleMode, ScaleModeConstants.vbPoints)
    End Function

    Private glfColorMode As Short
    Private glfCopies As Short
    Private glfDrawMode As Short
    Private glfDrawStyle As Short
    Private glfDrawWidth As Short
    Private glfDuplex As Short
    Private glfFillColor As Integer
    Private glfFillStyle As Short
    Private glfFontBold As Boolean
    Private glfFontItalic As Boolean
    ''' <summary>
    ''' The font size at the last text print, used by Imprime to offset a following barcode.
    ''' </summary>
    Private glfFontSizeAnterior As Single
    Private glfFontSize As Single
    Private glfFontTransparent As Boolean
    Private glfForeColor As Integer
    Private glfOrientation As Short
    Private glfPaperBin As Short
    Private glfPaperSize As Short
    Private glfPrintQuality As Short
    Private glfRightToLeft As Boolean
    Private glfTrackDefault As Boolean
    Private glfScaleMode As ScaleModeConstants
    ''' <summary>
    ''' Together with glfImprimiuCodigoBarras and glfConteudoAnterior, records the last barcode
    ''' printed so that an immediate repeat at the same X is skipped.
    ''' </summary>
    Private glfXAnterior As Single
    Private glfImprimiuCodigoBarras As Boolean

    Public Sub New()
        Class_Initialize_VB6()
    End Sub

    Private Sub Class_Initialize_VB6()
        ' The conversion form is loaded here, so every conversion and measurement depends on
        ' construction having run.
        VB6Methods.Load6(Of VB6Form)(glfForm)
    End Sub

    Private Sub Class_Terminate_VB6()
        glfPDF = Nothing
        VB6Methods.Unload6(glfForm)
        glfForm = Nothing
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Whatever the value of disposing, the PDF object is released and the form is unloaded.
    ''' Members that use glfPDF or glfForm cannot work after this.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        Class_Terminate_VB6()
    End Sub

End Class
