' Renders pieces of a report preview: it parses tagged bar code lines and prints them on either
' the preview picture box or the default printer, prints line numbers beside the text, erases the
' dotted selection rectangle, limits the scroll range and sends page display to the graphical or
' textual renderer. Shared form state (glfZoom, glfTipoVisualizacao, glfLimparSelecao,
' glfPropriedadesScroll) decides the scaling, which renderer runs and whether a rectangle still
' needs erasing. Errors in the longer routines go to supTrataErro, and execution stops when it
' returns True.
Option Strict Off
Option Explicit On

Imports VBLibrary
Partial Friend Class frmVisualizacaoRelatorio
	Inherits PrilaLio.SUForm
	
    ''' <summary>
    ''' parLinha carries tags such as &lt;POSICAOX=..&gt;, &lt;POSICAOY=..&gt;,
    ''' &lt;CODIGOBARRAS=..&gt;, &lt;TAMANHOFONTE=..&gt; and &lt;CODIGO=..&gt;, and each value is
    ''' the text between the "=" and the next "&gt;".
    ''' </summary>
    Private Sub zzzImprimeCodigoBarras(ByVal parLinha As String, ByVal parImpressaoVideo As Boolean)
        Dim sCodigoBarras As String = ""
        Dim clsCodigo As clsCodigoBarras = New clsCodigoBarras()

        Try

            Dim dCoordenadaX As Double
            Dim dCoordenadaY As Double
            Dim nPosicao As Short

            ' Example: for "<POSICAOX=25>" nPosicao is 1, the value starts at 1 + 10 = 11, ">" is
            ' at 13, so Mid reads 2 characters, "25". If the tag is missing, InStr gives 0, the
            ' search from position 0 raises an error, and control goes to the Catch.
            nPosicao = InStr(parLinha, "<POSICAOX=")
            ' With Option Strict Off the extracted text is converted implicitly to Double.
            dCoordenadaX = Mid(parLinha, nPosicao + VB6Methods.Len6("<POSICAOX="), InStr(nPosicao, parLinha, ">") - (nPosicao + VB6Methods.Len6("<POSICAOX=")))
            nPosicao = InStr(parLinha, "<POSICAOY=")
            dCoordenadaY = Mid(parLinha, nPosicao + VB6Methods.Len6("<POSICAOY="), InStr(nPosicao, parLinha, ">") - (nPosicao + VB6Methods.Len6("<POSICAOY=")))

            nPosicao = InStr(parLinha, "<CODIGOBARRAS=")
            ' The bar code type read here later selects the font at the FontName assignment.
            clsCodigo.CodigoBarras = CType(Mid(parLinha, nPosicao + VB6Methods.Len6("<CODIGOBARRAS="), InStr(nPosicao, parLinha, ">") - (nPosicao + VB6Methods.Len6("<CODIGOBARRAS="))), enuCodigoBarras)

            Dim fCodigoBarrasTamanho As Single
            nPosicao = InStr(parLinha, "<TAMANHOFONTE=")
            fCodigoBarrasTamanho = CType(Mid(parLinha, nPosicao + VB6Methods.Len6("<TAMANHOFONTE="), InStr(nPosicao, parLinha, ">") - (nPosicao + VB6Methods.Len6("<TAMANHOFONTE="))), Single)

            nPosicao = InStr(parLinha, "<CODIGO=")
            ' The raw code text goes through clsCodigo.RetornaCodigo, and only its result is
            ' printed.
            sCodigoBarras = clsCodigo.RetornaCodigo(Mid(parLinha, nPosicao + VB6Methods.Len6("<CODIGO="), InStr(nPosicao, parLinha, ">") - (nPosicao + VB6Methods.Len6("<CODIGO="))))

            Dim oObjetoTela As Object
            Dim sFonteDefault As String
            Dim fFonteTamanhoDefault As Single
            Dim dCoordenadaXDefault As Double
            Dim dCoordenadaYDefault As Double

            If parImpressaoVideo Then

                oObjetoTela = picTexto

                ' Positions are given in millimetres and converted to centimetres, so 25 mm
                ' becomes 2.5.
                dCoordenadaX = oObjetoTela.ScaleX(dCoordenadaX, VBRUN.ScaleModeConstants.vbMillimeters, VBRUN.ScaleModeConstants.vbCentimeters)
                dCoordenadaY = oObjetoTela.ScaleY(dCoordenadaY, VBRUN.ScaleModeConstants.vbMillimeters, VBRUN.ScaleModeConstants.vbCentimeters)

                ' Zoom scales the font size and the position by the same factor, e.g. Zoom2x moves
                ' 2.5 cm to 5 cm. Any other zoom value leaves them unchanged, and the printer path
                ' never applies zoom.
                If glfZoom = enuZoom.Zoom05x Then
                    fCodigoBarrasTamanho = fCodigoBarrasTamanho / 2
                    dCoordenadaX = dCoordenadaX / 2
                    dCoordenadaY = dCoordenadaY / 2
                ElseIf glfZoom = enuZoom.Zoom2x Then
                    fCodigoBarrasTamanho = fCodigoBarrasTamanho * 2
                    dCoordenadaX = dCoordenadaX * 2
                    dCoordenadaY = dCoordenadaY * 2
                ElseIf glfZoom = enuZoom.Zoom3x Then
                    fCodigoBarrasTamanho = fCodigoBarrasTamanho * 3
                    dCoordenadaX = dCoordenadaX * 3
                    dCoordenadaY = dCoordenadaY * 3
                ElseIf glfZoom = enuZoom.Zoom4x Then
                    fCodigoBarrasTamanho = fCodigoBarrasTamanho * 4
                    dCoordenadaX = dCoordenadaX * 4
                    dCoordenadaY = dCoordenadaY * 4
                End If

            Else

                oObjetoTela = Impressora.DefaultPrinter

                dCoordenadaX = oObjetoTela.ScaleX(dCoordenadaX, VBRUN.ScaleModeConstants.vbMillimeters, VBRUN.ScaleModeConstants.vbCentimeters)
                dCoordenadaY = oObjetoTela.ScaleY(dCoordenadaY, VBRUN.ScaleModeConstants.vbMillimeters, VBRUN.ScaleModeConstants.vbCentimeters)

            End If

            ' The font and pen position are saved here and restored after printing, so later text
            ' output on the same surface is not affected by the bar code font.
            sFonteDefault = oObjetoTela.FontName
            fFonteTamanhoDefault = oObjetoTela.FontSize

            dCoordenadaXDefault = oObjetoTela.CurrentX
            dCoordenadaYDefault = oObjetoTela.CurrentY

            oObjetoTela.CurrentX = dCoordenadaX
            oObjetoTela.CurrentY = dCoordenadaY

            ' Code 128 uses its own font, and every other bar code type uses the second font.
            oObjetoTela.FontName = If(clsCodigo.CodigoBarras = enuCodigoBarras.enuCode128, "Código Barras 128 M", "CódigoBarras")
            oObjetoTela.FontSize = fCodigoBarrasTamanho
            oObjetoTela.PrintLine(sCodigoBarras)

            oObjetoTela.CurrentX = dCoordenadaXDefault
            oObjetoTela.CurrentY = dCoordenadaYDefault
            oObjetoTela.FontName = sFonteDefault
            oObjetoTela.FontSize = fFonteTamanhoDefault

            oObjetoTela = Nothing

        Catch ex As System.Exception

            If supTrataErro(Err(), "") Then
                Stop
            End If

        End Try
    End Sub
    
    ''' <summary>
    ''' Line numbers are shifted left of the margin and up by one line step. Numbers of 10 or more
    ''' are wider, so they move further left (-0.18 rather than -0.1).
    ''' </summary>
    Private Sub zzzImprimeTextoVertical(ByVal parPictureBox As VB6PictureBox, ByVal parLinha As Short)
        
        If parLinha < 10 Then
            parPictureBox.CurrentX = -0.1
            parPictureBox.CurrentY = parPictureBox.CurrentY - 0.5
        Else
            parPictureBox.CurrentX = -0.18
            parPictureBox.CurrentY = parPictureBox.CurrentY - 0.6
        End If
        parPictureBox.PrintLine(parLinha)
        
    End Sub
    
    ''' <summary>
    ''' DrawFocusRect draws by XOR, so drawing the same rectangle again erases it. The flag makes
    ''' sure it is erased only once.
    ''' </summary>
    Private Sub zzzLimpaSelecao(ByVal parRefresh As Boolean)
        
        If glfLimparSelecao Then
            DrawFocusRect(picTexto.hDC, glfLinhaPontilhada)
            glfLimparSelecao = False
            picTexto.ReleaseHdc()
            If parRefresh Then picTexto.Refresh()
        End If
        
    End Sub
    
    Private Function zzzMax(ByVal parNum1 As Single, ByVal parNum2 As Single) As Single
        
        If parNum1 > parNum2 Then
            zzzMax = parNum1
        Else
            zzzMax = parNum2
        End If
        
    End Function
    
    ''' <summary>
    ''' A negative maximum is clamped to 0. If the current position lies past the new maximum, the
    ''' position is moved back to the maximum before the scroll bar is resized.
    ''' </summary>
    Private Sub zzzMaxScroll(ByVal parMax As Integer)
        Try
            
            glfPropriedadesScroll.Max = (If(parMax < 0, 0, parMax))
            If glfPropriedadesScroll.Value > glfPropriedadesScroll.Max Then
                zzzPosicaoScroll(glfPropriedadesScroll.Max)
            End If
            zzzResizeScroll()
            
        Catch ex As System.Exception

            If supTrataErro(Err(), "") Then
                Stop
            End If

        End Try
    End Sub
    
    ''' <summary>
    ''' Returns a Boolean inside an Object, True only in graphical display mode.
    ''' </summary>
    Private Function zzzMostraBotoesZoom() As Object
        
        'Demonstra os botao de zoom
        zzzMostraBotoesZoom = (glfTipoVisualizacao = enuTipoVisualizacao.GRAFICA)
        
    End Function
    
    ''' <summary>
    ''' Nothing is drawn while the form is minimized. parArquivo reaches only the graphical
    ''' renderer. The Catch also resets the mouse pointer, so an error does not leave the hourglass
    ''' showing.
    ''' </summary>
    Private Sub zzzMostraFolha(ByVal parTipoImpressao As Short, ByVal parLinhasPolegada As Short, ByVal parPagina As Integer, Optional ByVal parArquivo As Integer = 0)
        Try
            
            'Escolhe a função de acordo com o tipo de impressão
            If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then
                Exit Sub
            End If
            Me.MousePointer = VBRUN.MousePointerConstants.vbHourglass
            
            If glfTipoVisualizacao = enuTipoVisualizacao.GRAFICA Then
                zzzMostraFolhaGrafica(parTipoImpressao, parLinhasPolegada, parPagina, parArquivo)
            Else
                zzzMostraFolhaTextual((parPagina))
            End If
            
            Me.MousePointer = VBRUN.MousePointerConstants.vbDefault
            
        Catch ex As System.Exception

            Me.MousePointer = VBRUN.MousePointerConstants.vbDefault
            If supTrataErro(Err(), "") Then
                Stop
            End If

        End Try
    End Sub

End Class
