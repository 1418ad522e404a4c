' Lays out the report preview form and draws its three rulers: a text-box-only layout, a unit
' ruler along the top (picCentimetroHorizontal), a unit ruler down the side
' (picCentimetroVertical) and a character-column ruler (picColunas). Every ruler routine reads
' shared form-level state, such as glfZoom, glfComprimentoMaiorCaracter, glfMatrizLinhas and the
' sizes of the picture boxes, so that state must be current before a ruler is redrawn. The column
' ruler ends by redrawing the top unit ruler, so one call refreshes both. Each ruler is hidden
' while it is drawn and shown again at the end. Errors go to supTrataErro, whose result decides
' whether execution halts.
Partial Friend Class frmVisualizacaoRelatorio
    Inherits PrilaLio.SUForm


    ''' <summary>
    ''' Switches the form to text mode: hides the page-image elements and the two zoom buttons,
    ''' shows txtTexto, sizes the containers from the form's scale area and centres the four pop-up
    ''' panels.
    ''' </summary>
    Private Sub zzzAjustaFormTextual()

        picCentimetroHorizontal.Visible = False
        picColunas.Visible = False
        picCentimetroVertical.Visible = False
        picLinhas.Visible = False
        picTexto.Visible = False
        shpSombraInferior.Visible = False
        shpSombraLateral.Visible = False
        picLinhas.Visible = False
        picCantoSupEsquerdo.Visible = False
        picCantoSupDireito.Visible = False
        picCantoInfEsquerdo.Visible = False
        picCantoInfDireito.Visible = False
        fraPagina.Visible = False
        fraCantoInfDir.Visible = False
        sbbButtonBar.ButtonVisible("Aumenta zoom") = False
        sbbButtonBar.ButtonVisible("Diminui zoom") = False

        picTexto.Visible = False
        txtTexto.Visible = True

        ' picPai fills the form below the button bar, and its height is clamped at 0 so that a
        ' form shorter than the bar cannot give a negative size.
        picPai.Top = sbbButtonBar.Height
        picPai.Left = 0
        picPai.Width = Me.ScaleWidth
        picPai.Height = If((Me.ScaleHeight - picPai.Top) < 0, 0, Me.ScaleHeight - picPai.Top)

        ' The footer is a fixed 0.5-high strip pinned to the bottom of picPai, and picFilho1 gets
        ' the height that remains above it.
        fraRodape.Height = 0.5
        fraRodape.Left = 0
        fraRodape.Top = picPai.Height - fraRodape.Height
        fraRodape.Width = picPai.Width

        fraStatus.Left = 0
        fraStatus.Top = -70
        ' fraStatus width is the footer's width times 567, so it is given in a unit 567 times
        ' finer than fraRodape's.
        fraStatus.Width = fraRodape.Width * 567

        picFilho1.BorderStyle = 0
        picFilho1.Top = 0
        picFilho1.Left = 0
        picFilho1.Width = picPai.Width
        picFilho1.Height = If((picPai.Height - fraRodape.Height) < 0, 0, picPai.Height - fraRodape.Height)

        ' The vertical scroll bar sits at picPai's right edge and the text box takes the width to
        ' its left, or 0 if the bar starts left of 0. The horizontal bar matches the text box
        ' width and overlaps the footer by 0.02.
        picVertical.Left = picPai.Width - picVertical.Width
        picVertical.Top = 0
        hsbHorizontal.Top = picPai.Height - fraRodape.Height - hsbHorizontal.Height + 0.02
        hsbHorizontal.Left = 0
        txtTexto.Visible = True
        txtTexto.Top = 0
        txtTexto.Left = 0
        If picVertical.Left < 0 Then
            txtTexto.Width = 0
        Else
            txtTexto.Width = picVertical.Left
        End If
        txtTexto.Height = picFilho1.Height
        hsbHorizontal.Width = txtTexto.Width
        picVertical.Height = txtTexto.Height - hsbHorizontal.Height + 0.02

        ' Each panel is centred on the form: with ScaleHeight 20 and a panel 4 high, Top = (20 −
        ' 4) / 2 = 8.
        panCancelaPesquisa.Top = (Me.ScaleHeight - panCancelaPesquisa.Height) / 2
        panCancelaPesquisa.Left = (Me.ScaleWidth - panCancelaPesquisa.Width) / 2

        panExporta.Top = (Me.ScaleHeight - panExporta.Height) / 2
        panExporta.Left = (Me.ScaleWidth - panExporta.Width) / 2

        panConfiguraImpressao.Top = (Me.ScaleHeight - panConfiguraImpressao.Height) / 2
        panConfiguraImpressao.Left = (Me.ScaleWidth - panConfiguraImpressao.Width) / 2

        panImprimindo.Top = (Me.ScaleHeight - panImprimindo.Height) / 2
        panImprimindo.Left = (Me.ScaleWidth - panImprimindo.Width) / 2

    End Sub
    ''' <summary>
    ''' Draws ticks and numbers along picCentimetroHorizontal, one per ruler unit, shifted left so
    ''' that parColunaInicial lines up with the left edge.
    ''' </summary>
    Private Sub zzzAjustaReguaCentimetrosHorizontais(ByVal parColunaInicial As Short)

        Dim wvfValor As Single
        Dim wviCm As Short
        Dim wvfDeslocamento As Single
        Dim wvfLimite As Single

        Try

            picCentimetroHorizontal.Visible = False
            picCentimetroHorizontal.Cls()

            ' Draws a white box over the 0.5-high band before the ticks are drawn on it.
            picCentimetroHorizontal.Line(VBLibrary.VBRUN.GraphicsOptions.Box, 0, 0, picCentimetroHorizontal.ScaleWidth, 0.5, VBLibrary.VBRUN.ColorConstants.vbWhite)

            ' Offset: column 1 gives 0, and any other column gives (column − 2) character widths,
            ' using glfComprimentoMaiorCaracter or the width of "F" when that is 0. For example,
            ' column 5 with a width of 0.25 gives 0.75.
            If parColunaInicial = 1 Then
                wvfDeslocamento = 0
            Else
                If glfComprimentoMaiorCaracter = 0 Then
                    wvfDeslocamento = (parColunaInicial - 2) * picCentimetroHorizontal.Textwidth("F")
                Else
                    wvfDeslocamento = (parColunaInicial - 2) * glfComprimentoMaiorCaracter
                End If
            End If
            picCentimetroHorizontal.CurrentX = 0
            ' Tick count is 60 at Zoom05x, 30 at page-width zoom and 30 × glfZoom otherwise. It is
            ' raised to picTexto's width, rounded to Short, when that width is at least as large.
            If glfZoom = enuZoom.Zoom05x Then
                wvfLimite = 60
            ElseIf glfZoom = enuZoom.ZoomLarguraPagina Then
                wvfLimite = 30
            Else
                wvfLimite = 30 * glfZoom
            End If
            If wvfLimite <= picTexto.Width Then
                wvfLimite = CShort(picTexto.Width)
            End If

            For wviCm = 1 To wvfLimite
                ' A tick for unit n goes at (n − 0.5) × step − offset, where step is 0.5 at
                ' Zoom05x, 1 at page-width zoom and glfZoom otherwise. For example, n = 3, step 1
                ' and offset 0 put the tick at 2.5.
                If glfZoom = enuZoom.Zoom05x Then
                    picCentimetroHorizontal.Line(GraphicsOptions.None, (wviCm - 0.5) * 0.5 - wvfDeslocamento, 0.075!, (wviCm - 0.5) * 0.5 - wvfDeslocamento, 0.25!)
                ElseIf glfZoom = enuZoom.ZoomLarguraPagina Then
                    picCentimetroHorizontal.Line(GraphicsOptions.None, (wviCm - 0.5) * 1 - wvfDeslocamento, 0.075!, (wviCm - 0.5) * 1 - wvfDeslocamento, 0.25!)
                Else
                    picCentimetroHorizontal.Line(GraphicsOptions.None, (wviCm - 0.5) * glfZoom - wvfDeslocamento, 0.075!, (wviCm - 0.5) * glfZoom - wvfDeslocamento, 0.25!)
                End If
                picCentimetroHorizontal.CurrentY = 0
                ' Each label is placed to end at n × step. Single-digit labels are moved back 1.5
                ' text widths instead of one.
                If glfZoom = enuZoom.Zoom05x Then
                    If wviCm < 10 Then
                        picCentimetroHorizontal.CurrentX = wviCm * 0.5 - wvfDeslocamento - picCentimetroHorizontal.Textwidth(wviCm) * 1.5
                    Else
                        picCentimetroHorizontal.CurrentX = wviCm * 0.5 - wvfDeslocamento - picCentimetroHorizontal.Textwidth(wviCm)
                    End If
                ElseIf glfZoom = enuZoom.ZoomLarguraPagina Then
                    If wviCm < 10 Then
                        picCentimetroHorizontal.CurrentX = wviCm - wvfDeslocamento - picCentimetroHorizontal.Textwidth(wviCm) * 1.5
                    Else
                        picCentimetroHorizontal.CurrentX = wviCm - wvfDeslocamento - picCentimetroHorizontal.Textwidth(wviCm)
                    End If
                Else
                    If wviCm < 10 Then
                        picCentimetroHorizontal.CurrentX = wviCm * glfZoom - wvfDeslocamento - picCentimetroHorizontal.Textwidth(wviCm) * 1.5
                    Else
                        picCentimetroHorizontal.CurrentX = wviCm * glfZoom - wvfDeslocamento - picCentimetroHorizontal.Textwidth(wviCm)
                    End If
                End If
                If glfZoom = enuZoom.Zoom05x Then
                    ' At Zoom05x only multiples of 10 are labelled, found by comparing integer and
                    ' real division (20 \ 10 = 20 / 10 = 2).
                    If wviCm \ 10 = wviCm / 10 Then
                        picCentimetroHorizontal.PrintLine(wviCm)
                    End If
                Else
                    picCentimetroHorizontal.PrintLine(wviCm)
                End If
            Next wviCm

            picCentimetroHorizontal.Visible = True

        Catch ex As Exception

            ' On an error the ruler stays hidden, and a True result from supTrataErro halts at
            ' Stop.
            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Draws ticks and numbers down picCentimetroVertical, offset by the AlturaAcumulada of the
    ''' first line shown so that the ruler moves with the report.
    ''' </summary>
    Private Sub zzzAjustaReguaCentimetrosVerticais(ByVal parLinhaInicial As Short)

        Dim iw As Short
        Dim iwiCm As Short
        Dim iwiQtLinhas As Short
        Dim iwiTexto As Short

        On Error GoTo PROC_ERR

        picCentimetroVertical.Visible = False
        picCentimetroVertical.Cls()
        picCentimetroVertical.Line(VBLibrary.VBRUN.GraphicsOptions.Box, 0, 0, picCentimetroVertical.Width, picCentimetroVertical.Height, VBLibrary.VBRUN.ColorConstants.vbWhite)

        ' Reading NrLinhaSemConfiguracao for the current page may raise an error, so errors are
        ' ignored here and the count falls back to 0, then to 30.
        On Error Resume Next

        iwiQtLinhas = glfMatrizPaginas(glfPaginaAtual).NrLinhaSemConfiguracao

        If Err.Number <> 0 Then
            iwiQtLinhas = 0
        End If

        Err.Number = 0

        On Error GoTo PROC_ERR

        If iwiQtLinhas = 0 Then
            iwiQtLinhas = 30
        End If

        ' Changes shared state: glfNrLinhasFolha is set to 70 when no file is open or when it is
        ' 0, and it is never left below 70.
        If glfNrLinhasFolha = 0 Or glfArquivo = 0 Then
            glfNrLinhasFolha = 70
        End If

        If glfNrLinhasFolha < 70 Then
            glfNrLinhasFolha = 70
        End If

        ' The reduced value is used as an index below. glfMatrizLinhas(parLinhaInicial + 1) is
        ' entry parLinhaInicial for values above 0 and entry 1 for 0, so 5 becomes 4 and selects
        ' entry 5. The glfTamanhoLinha offset uses the reduced value, 4 lines.
        If parLinhaInicial > 0 Then
            parLinhaInicial = parLinhaInicial - 1
        End If

        picCentimetroVertical.CurrentX = 0
        picCentimetroVertical.CurrentY = 0
        Dim wiLimite As Single
        ' The loop limit is the larger of picLinhas' height and the bottom of the last line (its
        ' AlturaAcumulada + AlturaLinha). At Zoom05x it is doubled because each unit takes half
        ' the space.
        If glfZoom = enuZoom.Zoom05x Then
            If picLinhas.Height > glfMatrizLinhas(VBLibrary.VB6ArrayMethods.UBound6(glfMatrizLinhas, 1)).AlturaAcumulada + glfMatrizLinhas(VBLibrary.VB6ArrayMethods.UBound6(glfMatrizLinhas, 1)).AlturaLinha Then
                wiLimite = picLinhas.Height * 2
            Else
                wiLimite = (glfMatrizLinhas(VBLibrary.VB6ArrayMethods.UBound6(glfMatrizLinhas, 1)).AlturaAcumulada + glfMatrizLinhas(VBLibrary.VB6ArrayMethods.UBound6(glfMatrizLinhas, 1)).AlturaLinha) * 2
            End If
        Else
            If picLinhas.Height > glfMatrizLinhas(VBLibrary.VB6ArrayMethods.UBound6(glfMatrizLinhas, 1)).AlturaAcumulada + glfMatrizLinhas(VBLibrary.VB6ArrayMethods.UBound6(glfMatrizLinhas, 1)).AlturaLinha Then
                wiLimite = picLinhas.Height
            Else
                wiLimite = glfMatrizLinhas(VBLibrary.VB6ArrayMethods.UBound6(glfMatrizLinhas, 1)).AlturaAcumulada + glfMatrizLinhas(VBLibrary.VB6ArrayMethods.UBound6(glfMatrizLinhas, 1)).AlturaLinha
            End If
        End If

        ' The bound adds the space in picLinhas below picTexto, so ticks carry on past the text
        ' area.
        For iwiCm = 1 To wiLimite + (picLinhas.Height - (picTexto.Height + picTexto.Top))

            If glfZoom = enuZoom.Zoom05x Then

                ' At Zoom05x every tenth unit gets a label and the others get a tick at half
                ' scale. Error 6 (Overflow) while placing a label ends drawing through PROC_EXIT,
                ' which still shows the ruler.
                If iwiCm \ 10 = iwiCm / 10 Then
                    picCentimetroVertical.CurrentX = -0.19
                    On Error Resume Next
                    picCentimetroVertical.CurrentY = (iwiCm - glfMatrizLinhas(parLinhaInicial + 1).AlturaAcumulada) * 0.5 + 0.4
                    If Err.Number = 6 Then
                        On Error GoTo PROC_ERR
                        GoTo PROC_EXIT
                    End If
                    On Error GoTo PROC_ERR

                    Call zzzImprimeTextoVertical(picCentimetroVertical, iwiCm)

                Else

                    picCentimetroVertical.Line(GraphicsOptions.None, 0.075, (iwiCm - glfMatrizLinhas(parLinhaInicial + 1).AlturaAcumulada) * 0.5, 0.225, (iwiCm - glfMatrizLinhas(parLinhaInicial + 1).AlturaAcumulada) * 0.5)

                End If

            Else
                ' With more than one entry in glfMatrizLinhas, positions are relative to the first
                ' shown line's AlturaAcumulada. Zoom1x and page-width zoom draw ticks unscaled,
                ' and other zooms multiply them by glfZoom.
                If VBLibrary.VB6ArrayMethods.UBound6(glfMatrizLinhas, 1) > 0 Then
                    If glfZoom = enuZoom.Zoom1x Then

                        picCentimetroVertical.Line(GraphicsOptions.None, 0.075, iwiCm - glfMatrizLinhas(parLinhaInicial + 1).AlturaAcumulada - 0.5, 0.225, iwiCm - glfMatrizLinhas(parLinhaInicial + 1).AlturaAcumulada - 0.5)
                        If iwiCm < 10 Then
                            picCentimetroVertical.CurrentY = (iwiCm - glfMatrizLinhas(parLinhaInicial + 1).AlturaAcumulada - 0.19) * glfZoom + 0.5
                        Else
                            picCentimetroVertical.CurrentY = (iwiCm - glfMatrizLinhas(parLinhaInicial + 1).AlturaAcumulada - 0.19) * glfZoom + 0.6
                        End If

                    Else
                        If glfZoom = enuZoom.ZoomLarguraPagina Then

                            picCentimetroVertical.Line(GraphicsOptions.None, 0.075, iwiCm - glfMatrizLinhas(parLinhaInicial + 1).AlturaAcumulada - 0.5, 0.225, iwiCm - glfMatrizLinhas(parLinhaInicial + 1).AlturaAcumulada - 0.5)
                            If iwiCm < 10 Then
                                picCentimetroVertical.CurrentY = iwiCm - glfMatrizLinhas(parLinhaInicial + 1).AlturaAcumulada + 0.5
                            Else
                                picCentimetroVertical.CurrentY = iwiCm - glfMatrizLinhas(parLinhaInicial + 1).AlturaAcumulada + 0.6
                            End If

                        Else

                            picCentimetroVertical.Line(GraphicsOptions.None, 0.075, glfZoom * (iwiCm - glfMatrizLinhas(parLinhaInicial + 1).AlturaAcumulada - 0.5), 0.225, glfZoom * (iwiCm - glfMatrizLinhas(parLinhaInicial + 1).AlturaAcumulada - 0.5))
                            If iwiCm < 10 Then
                                picCentimetroVertical.CurrentY = (iwiCm - glfMatrizLinhas(parLinhaInicial + 1).AlturaAcumulada) * glfZoom + 0.5
                            Else
                                picCentimetroVertical.CurrentY = (iwiCm - glfMatrizLinhas(parLinhaInicial + 1).AlturaAcumulada) * glfZoom + 0.6
                            End If

                        End If
                    End If
                Else
                    ' With a single entry, the offset is the number of skipped lines times
                    ' glfTamanhoLinha instead.
                    If glfZoom = enuZoom.ZoomLarguraPagina Then
                        picCentimetroVertical.Line(GraphicsOptions.None, 0.075, iwiCm - 0.5 - (parLinhaInicial * glfTamanhoLinha), 0.225, iwiCm - 0.5 - (parLinhaInicial * glfTamanhoLinha))
                        picCentimetroVertical.CurrentY = iwiCm - 0.15 - (parLinhaInicial * glfTamanhoLinha)
                    Else
                        picCentimetroVertical.Line(GraphicsOptions.None, 0.075, (iwiCm - 0.5) * glfZoom - (parLinhaInicial * glfTamanhoLinha), 0.225, ((iwiCm - 0.5) * glfZoom) - (parLinhaInicial * glfTamanhoLinha))
                        picCentimetroVertical.CurrentY = (iwiCm - 0.15) * glfZoom - (parLinhaInicial * glfTamanhoLinha)
                    End If
                End If

                ' Outside Zoom05x, drawing stops once a label would fall below the ruler, so the
                ' loop bound need not be exact.
                If picCentimetroVertical.CurrentY > picCentimetroVertical.Height Then

                    GoTo PROC_EXIT

                End If

                ' Two-digit labels start further left so that they stay inside the narrow ruler.
                If iwiCm < 10 Then

                    picCentimetroVertical.CurrentX = -0.099

                Else

                    picCentimetroVertical.CurrentX = -0.19

                End If

                Call zzzImprimeTextoVertical(picCentimetroVertical, iwiCm)

            End If

        Next iwiCm

PROC_EXIT:
        picCentimetroVertical.Visible = True

        Exit Sub

' On an error the ruler stays hidden, and a True result from supTrataErro halts at Stop.
PROC_ERR:
        If supTrataErro(Err, "") Then
            Stop
        End If

    End Sub
    ''' <summary>
    ''' Draws the character-column ruler in picColunas, one step per character width from
    ''' parColunaInicial, then redraws the horizontal unit ruler.
    ''' </summary>
    Private Sub zzzAjustaReguaColunas(ByVal parColunaInicial As Short)

        Dim iwComprimentoMaiorColuna As Single
        Dim iwcComprimentoMaiorCaracter As Single
        Dim iwiColuna As Short
        Dim iwfPosicao As Single
        Dim iwiNumeroMostrado As Short

        Try

            ' With a file open, the rulers start at picFilho1's left edge when scrolled
            ' (hsbHorizontal.Value above 0) and are indented by MARGEMFOLHA when not. Their widths
            ' leave out the vertical scroll bar and are clamped at 0.
            If glfArquivo <> 0 Then
                If hsbHorizontal.Value + 1 > 1 Then
                    picColunas.Left = picFilho1.Left
                    picColunas.Width = picFilho1.Width - picVertical.Width
                    picCentimetroHorizontal.Left = picFilho1.Left
                    picCentimetroHorizontal.Width = picFilho1.Width - picVertical.Width
                Else
                    picColunas.Left = picFilho1.Left + MARGEMFOLHA
                    picColunas.Width = If((picFilho1.Width - MARGEMFOLHA - picVertical.Width) < 0, 0, picFilho1.Width - MARGEMFOLHA - picVertical.Width)
                    picCentimetroHorizontal.Left = picFilho1.Left + MARGEMFOLHA
                    picCentimetroHorizontal.Width = If((picFilho1.Width - MARGEMFOLHA - picVertical.Width) < 0, 0, picFilho1.Width - MARGEMFOLHA - picVertical.Width)
                End If
            End If

            Dim wdValorMaiorPrint As Single
            wdValorMaiorPrint = picColunas.Textwidth("F")

            ' The step is glfComprimentoMaiorCaracter unless that is 0 or the zoom is page width,
            ' in which case the width of "F" in picTexto is used.
            If glfComprimentoMaiorCaracter <> 0 And glfZoom <> enuZoom.ZoomLarguraPagina Then
                iwcComprimentoMaiorCaracter = glfComprimentoMaiorCaracter
            Else
                iwcComprimentoMaiorCaracter = picTexto.Textwidth("F")
            End If

            picColunas.Cls()

            iwfPosicao = 0
            ' The loop increments before drawing, so the first column drawn is 1 for column 1 and
            ' parColunaInicial − 1 otherwise. This matches the one-column offset of the horizontal
            ' ruler.
            If parColunaInicial = 1 Then
                iwiColuna = parColunaInicial - 1
            Else
                iwiColuna = parColunaInicial - 2
            End If
            iwiNumeroMostrado = 0
            Do While iwfPosicao < picColunas.Width

                iwiColuna = iwiColuna + 1

                picColunas.CurrentY = 0

                ' Each tenth column shows one digit. Below 100 it is the first digit (30 gives 3).
                ' From 100 up, the hundreds are removed first, so 130 − 100 = 30 gives 3 and 200 −
                ' 200 = 0 gives 0.
                If (iwiColuna / 10) = CShort(iwiColuna / 10) Then

                    If iwiColuna < 100 Then
                        iwiNumeroMostrado = CShort(Strings.Left(CStr(iwiColuna), 1))
                    Else
                        iwiNumeroMostrado = CShort(Strings.Left(CStr(iwiColuna - Int(Strings.Left(CStr(iwiColuna), 1) & "00")), 1))
                    End If

                    If iwiNumeroMostrado = 10 Then
                        iwiNumeroMostrado = 1
                    ElseIf iwiNumeroMostrado > 10 Then
                        iwiNumeroMostrado = iwiNumeroMostrado - 9
                    End If

                    ' For glfLinhasPolegada 99, 4, 6 or 8 the label moves back by the width of "F"
                    ' in picColunas, and otherwise by 0.9 character widths.
                    If glfLinhasPolegada = 99 Or glfLinhasPolegada = 4 Or glfLinhasPolegada = 6 Or glfLinhasPolegada = 8 Then
                        picColunas.CurrentX = iwfPosicao - wdValorMaiorPrint
                    Else
                        picColunas.CurrentX = iwfPosicao - (iwcComprimentoMaiorCaracter * 0.9)
                    End If
                    ' At Zoom05x a "0" is appended, so column 30 shows "30" instead of "3".
                    If glfZoom = enuZoom.Zoom05x Then
                        picColunas.PrintLine(CStr(iwiNumeroMostrado) & "0")
                    Else
                        picColunas.PrintLine(iwiNumeroMostrado)
                    End If

                Else
                    ' A column ending in 5 gets a vertical tick at its centre. Other columns get a
                    ' short horizontal segment at height 0.19, except at Zoom05x.
                    If Strings.Right(CStr(iwiColuna), 1) = "5" Then
                        picColunas.Line(GraphicsOptions.None, iwfPosicao + iwcComprimentoMaiorCaracter / 2, AJUSTESOMBRA, iwfPosicao + iwcComprimentoMaiorCaracter / 2, 0.3)
                    ElseIf glfZoom <> enuZoom.Zoom05x Then
                        picColunas.Line(GraphicsOptions.None, iwfPosicao + 0.05, 0.19, iwfPosicao + iwcComprimentoMaiorCaracter, 0.19)
                    End If
                End If

                iwfPosicao = iwfPosicao + iwcComprimentoMaiorCaracter

            Loop

            picColunas.Visible = True

            ' The argument is always 1, so the unit ruler is redrawn unshifted whatever
            ' parColunaInicial was.
            Call zzzAjustaReguaCentimetrosHorizontais(1)

        Catch ex As Exception

            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try

    End Sub

End Class
