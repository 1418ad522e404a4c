' Event handlers for a report viewer form. They cover keyboard navigation, first-time setup and
' file opening, close guarding, layout recalculation on resize, a draggable scroll thumb, a print
' request passed in through a label caption, and search-occurrence menu items. The visibility of
' the four panels panExporta, panConfiguraImpressao, panCancelaPesquisa and panImprimindo acts as
' a shared busy state that the key, click and unload handlers all check. glfTipoVisualizacao
' chooses between the textual path (scroll values and txtTexto) and the graphic path (page buttons
' and picTexto). Form_Load resets state and sets glfPrimeiraVez, so the first Form_Paint is where
' the file is opened. Errors go to supTrataErro, and Stop runs only when it returns True.
Imports PrilaLio
Imports VBLibrary

Partial Friend Class frmVisualizacaoRelatorio
    Inherits PrilaLio.SUForm

    Private Sub Form_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles Me.KeyDown
        Try
            ' While any of the four panels is visible, every key except Escape is ignored, so
            ' navigation cannot run during an export, print, search or print setup.
            If (panExporta.Visible Or panConfiguraImpressao.Visible Or panCancelaPesquisa.Visible Or panImprimindo.Visible) And KeyCode <> System.Windows.Forms.Keys.Escape Then
                Exit Sub
            ElseIf KeyCode = System.Windows.Forms.Keys.Escape Then
                ' With no panel open, Escape unloads the form. With a panel open, Escape closes
                ' all panels and restores the buttons, picTexto and focus instead.
                If Not panExporta.Visible And Not panImprimindo.Visible And Not panConfiguraImpressao.Visible And Not panCancelaPesquisa.Visible Then
                    VB6Methods.Unload6(Me)
                    Exit Sub
                Else
                    If panExporta.Visible = True Then glfCancelaExportacao = True
                    panExporta.Visible = False
                    panImprimindo.Visible = False
                    panConfiguraImpressao.Visible = False
                    panCancelaPesquisa.Visible = False
                    picTexto.Enabled = True
                    zzzMostraOcultaBotoesBarraBotoes(True)
                    zzzValidaFocoControles(0)
                End If

                ' All cancel flags and the button bar's Cancel are raised together, whichever
                ' panel was open and also when the form is being unloaded.
                glfCancelaPesquisa = True
                glfCancelar = True
                glfCancelaExportacao = True
                glfCancelaAbertura = True
                sbbButtonBar.Cancel = True

                ' The vertical scroll is re-enabled only when the sheet has more lines than the
                ' scroll maximum. The horizontal bar is treated the same way against its column
                ' count.
                If glfNrLinhasFolha > glfPropriedadesScroll.Max Then
                    zzzEnabledScroll(True)
                End If
                If glfNrColunasFolha > hsbHorizontal.Max Then
                    hsbHorizontal.Enabled = True
                End If
            ElseIf Shift = vbShiftMask And KeyCode = System.Windows.Forms.Keys.Add Then
                If (glfTipoVisualizacao = enuTipoVisualizacao.GRAFICA) And (sbbButtonBar.ButtonEnabled("Aumenta zoom") = True) Then
                    sbbButtonBar_OutrosEventos("Aumenta zoom")
                End If
            ElseIf Shift = vbShiftMask And KeyCode = System.Windows.Forms.Keys.Subtract Then
                If (glfTipoVisualizacao = enuTipoVisualizacao.GRAFICA) And (sbbButtonBar.ButtonEnabled("Diminui zoom") = True) Then
                    sbbButtonBar_OutrosEventos("Diminui zoom")
                End If
            End If

            ' Ctrl+F exactly runs the search button, and only when that button is enabled.
            If Shift = vbCtrlMask And KeyCode = System.Windows.Forms.Keys.F Then
                If sbbButtonBar.ButtonEnabled("Localiza") = True Then
                    sbbButtonBar_OutrosEventos("Localiza")
                End If

                Exit Sub
            End If

            ' In textual mode the navigation keys move the scroll value directly. In graphic mode
            ' they call the page buttons' click handlers instead.
            Select Case KeyCode
                Case System.Windows.Forms.Keys.PageUp
                    If glfTipoVisualizacao = enuTipoVisualizacao.TEXTUAL Then
                        ' The target is clamped at 0. For example, value 10 with 60 lines per page
                        ' gives -50, so the position becomes 0.
                        If (glfPropriedadesScroll.Value - glfNrLinhasPagina) < 0 Then
                            zzzPosicaoScroll(0)
                        Else
                            zzzPosicaoScroll(glfPropriedadesScroll.Value - glfNrLinhasPagina)
                        End If
                    Else
                        cmdAnterior_Click()
                    End If

                    ' KeyCode is ByRef, so setting it to 0 consumes the key. Only PageUp and
                    ' PageDown do this.
                    KeyCode = 0
                Case System.Windows.Forms.Keys.PageDown
                    If glfTipoVisualizacao = enuTipoVisualizacao.TEXTUAL Then
                        ' The target is clamped at Max. For example, Max 100, value 80 and 60
                        ' lines per page gives 140, so the position becomes 100.
                        If (glfPropriedadesScroll.Value + glfNrLinhasPagina) > glfPropriedadesScroll.Max Then
                            zzzPosicaoScroll(glfPropriedadesScroll.Max)
                        Else
                            zzzPosicaoScroll(glfPropriedadesScroll.Value + glfNrLinhasPagina)
                        End If
                    Else
                        cmdProxima_Click()
                    End If

                    KeyCode = 0
                Case System.Windows.Forms.Keys.End
                    If glfTipoVisualizacao = enuTipoVisualizacao.TEXTUAL Then
                        zzzPosicaoScroll(glfPropriedadesScroll.Max)
                    Else
                        cmdFinal_Click()
                    End If
                Case System.Windows.Forms.Keys.Home
                    If glfTipoVisualizacao = enuTipoVisualizacao.TEXTUAL Then
                        zzzPosicaoScroll(0)
                    Else
                        cmdInicial_Click()
                    End If
                ' Left and Right step the horizontal bar by one unit inside 0..Max, and only while
                ' it is enabled.
                Case System.Windows.Forms.Keys.Left
                    If hsbHorizontal.Enabled = True Then
                        If hsbHorizontal.Value > 0 Then hsbHorizontal.Value = hsbHorizontal.Value - 1
                    End If
                ' Up and Down move one line through zzzPosicaoScroll, and only while the vertical
                ' scroll is enabled and the value stays inside 0..Max.
                Case System.Windows.Forms.Keys.Up
                    If glfPropriedadesScroll.Enabled = True Then
                        If glfPropriedadesScroll.Value > 0 Then zzzPosicaoScroll(glfPropriedadesScroll.Value - 1)
                    End If
                Case System.Windows.Forms.Keys.Right
                    If hsbHorizontal.Enabled = True Then
                        If hsbHorizontal.Value < hsbHorizontal.Max Then hsbHorizontal.Value = hsbHorizontal.Value + 1
                    End If
                Case System.Windows.Forms.Keys.Down
                    If glfPropriedadesScroll.Enabled = True Then
                        If glfPropriedadesScroll.Value < glfPropriedadesScroll.Max Then zzzPosicaoScroll(glfPropriedadesScroll.Value + 1)
                    End If
                ' F3 runs the next-occurrence handler in either view mode.
                Case System.Windows.Forms.Keys.F3
                    mnuProximaOcorrencia_Click()
            End Select

        Catch ex As Exception
            If supTrataErro(Err, Me.Name) Then Stop
        End Try
    End Sub

    Private Sub Form_Load() Handles MyBase.Load

        Try
            supAtribuiIcone(Me)

            picPai.Visible = False
            picTexto.FontName = "Courier New"

            ' In VB6 printer constants, an Orientation of 2 is landscape. Any other value selects
            ' portrait.
            If Impressora.Orientation = 2 Then
                optPaisagem.Value = True
            Else
                optRetrato.Value = True
            End If

            ' View state starts at 1x zoom in textual mode, with the character-width and
            ' lines-per-inch measures zeroed.
            glfZoom = enuZoom.Zoom1x
            glfTipoVisualizacao = enuTipoVisualizacao.TEXTUAL
            glfComprimentoMaiorCaracter = 0
            glfLinhasPolegada = 0

            ' The print button starts disabled, and the text-mode and page-width buttons start
            ' hidden.
            sbbButtonBar.ButtonEnabled("Imprime") = False
            sbbButtonBar.ButtonVisible("Muda para modo texto") = False
            sbbButtonBar.ButtonVisible("Largura da página") = False

            glfCancelaAbertura = False

            sbbButtonBar.CenterForm()

            zzzDisponibilizaCampos(False, 0)
            zzzPosicaoScroll(0)
            hsbHorizontal.Value = 0
            glfOcorrenciaAtual = 0
            ' The page, line and page-memory arrays shrink to a single element (index 0).
            ReDim glfMatrizPaginas(0)
            ReDim glfMatrizLinhas(0)
            ReDim glfPaginaMemoria(0)
            ' This flag makes the first Form_Paint do the file opening.
            glfPrimeiraVez = True
        Catch ex As Exception
            ' picPai was hidden above, so the error path shows it again rather than leaving the
            ' form blank.
            If picPai.Visible = False Then picPai.Visible = True
            If supTrataErro(Err, Me.Name) Then Stop
        End Try
    End Sub

    Private Sub Form_Paint() Handles Me.Paint

        Try
            If glfPrimeiraVez = True Then
                ' The flag is cleared first, so a repaint raised while the file is opening does
                ' not run this block again.
                glfPrimeiraVez = False

                If txtNomeArquivo.Text <> "" Then
                    glfNomeArquivo = txtNomeArquivo.Text
                    ' Any handle still open is closed before the new file is opened.
                    If glfArquivo <> 0 Then
                        VB6FileMethods.FileClose6(glfArquivo)
                        glfArquivo = 0
                    End If
                    ' AbreArquivo runs only after zzzVerificaAssinaturaArquivo accepts the file,
                    ' and the scroll resets to the top only if opening succeeds.
                    If zzzVerificaAssinaturaArquivo(glfNomeArquivo) = True Then
                        If AbreArquivo(glfNomeArquivo, False) = True Then
                            zzzPosicaoScroll(0)
                        End If
                    End If
                Else
                    glfPrimeiraVez = False
                    ' With no file name supplied, the toolbar's "Abre" action is executed instead.
                    sbbButtonBar.ButtonExecute("Abre")
                End If

                ' picPai is shown after the open attempt whatever its result. It has been hidden
                ' since Form_Load.
                picPai.Visible = True

            End If

            ' These two lines run on every paint, not just the first.
            picTexto.Visible = False
            timRelogio.Enabled = True

        Catch ex As Exception
            If supTrataErro(Err, Me.Name) Then Stop
        End Try
    End Sub

    Private Sub Form_QueryUnload(ByRef Cancel As Short, ByRef UnloadMode As Short) Handles Me.QueryUnload
        Try
            ' Closing is refused while the search, print or export panel is visible or
            ' glfCancelaESC is set. The print-setup panel alone does not block closing.
            If panCancelaPesquisa.Visible = True Or panImprimindo.Visible = True Or panExporta.Visible = True _
                    Or glfCancelaESC = True Then
                Cancel = True
                Exit Sub
            End If
            ' vbEmpty is 0 here, so this closes any open file handle when the form really unloads.
            If glfArquivo <> vbEmpty Then
                VB6FileMethods.FileClose6(glfArquivo)
                glfArquivo = vbEmpty
            End If
        Catch ex As Exception
            If supTrataErro(Err, Me.Name) Then Stop
        End Try
    End Sub

    Private Sub Form_Resize() Handles Me.Resize
        On Error Resume Next

        ' The form is held to at least 6000 by 5000. Errors from resizing, such as when minimized,
        ' are ignored.
        If Me.Width < 6000 Then Me.Width = 6000
        If Me.Height < 5000 Then Me.Height = 5000

        On Error GoTo Trata_Erro

        hsbHorizontal.Value = 0
        zzzAjustaForm()

        On Error Resume Next

        ' The visible line count is the picVertical height divided by the line height, minus one.
        ' A zero line height gives 0 instead of dividing. For example, 4000 / 200 - 1 = 19.
        If glfTamanhoLinha = 0 Then
            glfNrLinhasTela = 0
        Else
            glfNrLinhasTela = picVertical.Height / glfTamanhoLinha - 1
        End If

        If glfTipoVisualizacao = enuTipoVisualizacao.GRAFICA Then
            If glfComprimentoMaiorCaracter > 0 Then
                ' In graphic mode, the column count is the combined width of hsbHorizontal and
                ' fraPagina divided by the widest character width, minus one. A zero width gives
                ' 0.
                glfNrColunasTela = (hsbHorizontal.Width + fraPagina.Width) / glfComprimentoMaiorCaracter - 1
            Else
                glfNrColunasTela = 0
            End If
            picFilho1.Line(VBLibrary.VBRUN.GraphicsOptions.BF, 0, 0, picVertical.Left + 1, hsbHorizontal.Top + 1, VBLibrary.VBRUN.ColorConstants.vbBlack)
        Else
            ' In textual mode, the column count comes from the txtTexto width and a fixed divisor.
            ' The same divisor sets hsbHorizontal.Max below.
            glfNrColunasTela = txtTexto.Width / 0.18836
        End If

        On Error GoTo Trata_Erro
        glfLarguraVisualizacaoFolha = hsbHorizontal.Width + fraStatus.Width

        If glfTipoVisualizacao = enuTipoVisualizacao.GRAFICA Then
            ' In graphic mode, the horizontal bar is enabled only when picTexto's right edge
            ' passes the visible width.
            If picTexto.Width + picTexto.Left > glfLarguraVisualizacaoFolha Then
                hsbHorizontal.Enabled = True
            Else
                hsbHorizontal.Enabled = False
            End If

            If glfNrLinhasSaltar = 0 Then
                zzzMaxScroll(0)
            Else
                ' The maximum is the total picTexto lines minus the visible lines plus one,
                ' divided by the step. For example, 20000 / 200 = 100 lines, 100 - 19 + 1 = 82,
                ' and a step of 2 gives 41.
                zzzMaxScroll((Int(picTexto.Height / glfTamanhoLinha) - glfNrLinhasTela + 1) / glfNrLinhasSaltar)
            End If
        Else
            hsbHorizontal.Enabled = True
            On Error Resume Next
            If glfNrLinhasSaltar = 0 Then
                zzzMaxScroll(0)
            Else
                ' In textual mode, the maximum is the sheet lines minus the lines that fit in
                ' txtTexto plus 3, divided by the step. For example, 200 lines with 20 that fit
                ' and a step of 1 gives 183. Errors in this block are ignored.
                zzzMaxScroll(Int(glfNrLinhasFolha - Int(txtTexto.Height / 0.41) + 3) / glfNrLinhasSaltar)
            End If
            ' The result can be negative when the text is narrower than the box.
            ' hsbHorizontal_Change flips a negative Max to positive.
            hsbHorizontal.Max = glfNrColunasFolha - CShort(txtTexto.Width / 0.18836)
            zzzMoveHorizontal(hsbHorizontal.Value)

            On Error GoTo Trata_Erro
        End If

        'CORRIGE PROBLEMA DE SCROLL BAMBOLEANDO LÁ E CÁ QUANDO SCROLL É APENAS VISUAL
        If glfPropriedadesScroll.Max = 0 Then
            zzzEnabledScroll(False)
        ElseIf Not glfPropriedadesScroll.Enabled Then
            zzzEnabledScroll(True)
        Else
            If glfZoom = enuZoom.ZoomLarguraPagina Then
                zzzMostraFolha(0, glfLinhasPolegada, glfPaginaAtual, glfArquivo)
            End If
            zzzResizeScroll()
            zzzPosicaoScroll(glfPropriedadesScroll.Value)
        End If
        Exit Sub

' This handler is reached only from the On Error GoTo sections. Errors in the Resume Next sections
' never get here.
Trata_Erro:
        If supTrataErro(Err, Me.Name) Then Stop
    End Sub

    Private Sub hsbHorizontal_Change() Handles hsbHorizontal.Change
        Try
            ' A negative Max is made positive, for example -5 becomes 5, before the position is
            ' applied.
            If hsbHorizontal.Max < 0 Then hsbHorizontal.Max = hsbHorizontal.Max * -1

            ' The view moves only while the bar is enabled, so a disabled bar's value changes have
            ' no effect.
            If hsbHorizontal.Enabled = True Then
                zzzMoveHorizontal(hsbHorizontal.Value)
            End If
        Catch ex As Exception
            If supTrataErro(Err, Me.Name) Then Stop
        End Try
    End Sub

    Private Sub lblServico_Change() Handles lblServico.Change
        Try
            ' The caption works as a command: text starting with "#IMPRIMIR#" prints the file
            ' named in txtNomeArquivo without user input. Nothing happens if the file fails to
            ' open.
            If Strings.Left(lblServico.Caption, 10) = "#IMPRIMIR#" Then
                If AbreArquivo(Trim(txtNomeArquivo.Text), False) = False Then Exit Sub
                mskPaginaInicial.Text = "1"
                ' The last page is the upper bound of glfMatrizPaginas after AbreArquivo has
                ' filled it.
                mskPaginaFinal.Text = VB6ArrayMethods.UBound6(glfMatrizPaginas, 1)
                ' The copy count is the caption's last five characters. For example,
                ' "#IMPRIMIR#00002" gives 2, and non-numeric text raises an error that goes to the
                ' handler.
                mskNrCopias.Text = CShort(Strings.Right(lblServico.Caption, 5))
                cboImpressora.Clear()
                Dim intImpressora As Short
                For intImpressora = 0 To VisualBasic6_Support.Printers6.Count - 1
                    cboImpressora.AddItem(VisualBasic6_Support.Printers6(intImpressora).DeviceName, -1)
                    ' Each printer is compared with glfNomeImpressora, and the list index follows
                    ' the loop counter. If several names match, the last one stays selected.
                    If cboImpressora.List(intImpressora) = glfNomeImpressora Then
                        cboImpressora.ListIndex = intImpressora
                    End If
                Next
                ' Setting Value to True presses the print button, which starts printing with the
                ' fields set above.
                cmdImprime.Value = True
            End If
        Catch ex As Exception
            If supTrataErro(Err, Me.Name) Then Stop
        End Try
    End Sub

    Private Sub mnuAnterior_Click() Handles mnuAnterior.Click
        ' The occurrence counter never goes below zero. zzzLocalizaString is called with mode 2
        ' only after the decrement.
        If glfOcorrenciaAtual > 0 Then
            glfOcorrenciaAtual = glfOcorrenciaAtual - 1
            zzzLocalizaString(glfPesquisa, 2)
        End If
    End Sub

    Private Sub mnuExibirLarguraPapel_Click() Handles mnuExibirLarguraPapel.Click
        Try
            ' Each click toggles the paper-width outline, and the caption names the next action.
            glfExibirLarguraPapel = Not glfExibirLarguraPapel

            If glfExibirLarguraPapel = True Then
                mnuExibirLarguraPapel.Caption = "Ocultar Largura do Papel"
                glfMargemImpressora.Top = -1
                glfMargemImpressora.Left = -1
                ' ScaleMode 7 is centimeters and 3 is pixels, so the bottom edge is picTexto's
                ' height converted to pixels. Top and left sit just outside the box at -1.
                glfMargemImpressora.Bottom = ScaleY(picTexto.ScaleHeight + 1, 7, 3)

                ' The right edge is the printer's width in pixels, halved at 0.5x zoom or
                ' multiplied by glfZoom otherwise. In page-width zoom it keeps its previous value.
                If glfZoom = enuZoom.Zoom05x Then
                    glfMargemImpressora.Right = ScaleX(Impressora.ScaleWidth, 7, 3) / 2
                ElseIf glfZoom = enuZoom.ZoomLarguraPagina Then

                Else
                    glfMargemImpressora.Right = ScaleX(Impressora.ScaleWidth, 7, 3) * glfZoom
                End If
            Else
                mnuExibirLarguraPapel.Caption = "Exibir Largura do Papel"
            End If

            ' DrawFocusRect draws by XOR, so drawing the same unchanged rectangle again on the
            ' "hide" click erases the outline drawn on the "show" click.
            DrawFocusRect(picTexto.hDC, glfMargemImpressora)

            picTexto.ReleaseHdc()
            picTexto.Refresh()
        Catch ex As Exception
            If supTrataErro(Err, Me.Name) Then Stop
        End Try
    End Sub

    Private Sub mnuLocalizar_Click() Handles mnuLocalizar.Click

        sbbButtonBar_OutrosEventos("Localiza")
    End Sub

    Private Sub mnuPaginaAnterior_Click() Handles mnupaginaanterior.Click

        cmdAnterior_Click()
    End Sub

    Private Sub mnuPaginaSeguinte_Click() Handles mnupaginaseguinte.Click

        cmdProxima_Click()
    End Sub

    Private Sub mnuPrimeiraOcorrência_Click() Handles mnuPrimeiraOcorrência.Click

        ' The counter restarts at 1, and the search runs with mode 0.
        glfOcorrenciaAtual = 1
        zzzLocalizaString(glfPesquisa, 0)
    End Sub

    Private Sub mnuPrimeiraPagina_Click() Handles mnuPrimeiraPagina.Click

        cmdInicial_Click()
    End Sub

    Private Sub mnuProximaOcorrencia_Click() Handles mnuProximaOcorrencia.Click
        Try
            zzzLimpaSelecao(False)
            ' The cancel panel stays visible during the search. That makes Form_KeyDown accept
            ' only Escape and Form_QueryUnload refuse to close until the search returns.
            panCancelaPesquisa.Visible = True
            zzzMostraOcultaBotoesBarraBotoes(False)
            zzzDisponibilizaCampos(False, 0)
            ' The counter is advanced before the search, and the search runs with mode 1.
            glfOcorrenciaAtual = glfOcorrenciaAtual + 1
            zzzLocalizaString(glfPesquisa, 1)
            panCancelaPesquisa.Visible = False
            zzzMostraOcultaBotoesBarraBotoes(True)
            zzzDisponibilizaCampos(True, 0)
        Catch ex As Exception
            If supTrataErro(Err, Me.Name) Then Stop
        End Try
    End Sub

    Private Sub mnuUltimaPagina_Click() Handles mnuUltimaPagina.Click

        cmdFinal_Click()
    End Sub

    Private Sub msknrCopias_LostFocus() Handles mskNrCopias.LostFocus

        mskNrCopias.Text = mskNrCopias.Text
    End Sub

    Private Sub mskPaginaAtual_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles mskPaginaAtual.KeyDown
        ' Enter with numeric text shows that page number, after clearing any selection.
        If KeyCode = System.Windows.Forms.Keys.Return And VB6Methods.IsNumeric6(mskPaginaAtual.Text) Then
            zzzLimpaSelecao(False)
            zzzMostraFolha(0, glfLinhasPolegada, mskPaginaAtual.Text, 0)
        End If
    End Sub

    Private Sub mskPaginaAtual_LostFocus() Handles mskPaginaAtual.LostFocus

        mskPaginaAtual.Text = mskPaginaAtual.Text
    End Sub

    Private Sub mskPaginaFinal_LostFocus() Handles mskPaginaFinal.LostFocus

        mskPaginaFinal.Text = mskPaginaFinal.Text
    End Sub

    Private Sub mskPaginaInicial_LostFocus() Handles mskPaginaInicial.LostFocus

        mskPaginaInicial.Text = mskPaginaInicial.Text
    End Sub

    Private Sub optPaginas_Click() Handles optPaginas.Click

        mskIntervaloPaginas.Enabled = True
    End Sub

    Private Sub optTodas_Click() Handles optTodas.Click

        ' Choosing all pages clears and locks the range field.
        mskIntervaloPaginas.Enabled = False
        mskIntervaloPaginas.Clear()
    End Sub

    Private Sub picPosicao_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single) Handles picPosicao.MouseDown

        ' The grab offset inside the thumb is recorded, so MouseMove can shift by the drag
        ' distance rather than jump to the cursor.
        glfPosicaoY = y
    End Sub

    Private Sub picPosicao_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single) Handles picPosicao.MouseMove
        Try
            ' Only the left button (1) drags. The thumb moves only while it is currently inside
            ' the track between cmdMove(0) and cmdMove(1).
            If Button = 1 Then
                If picPosicao.Top + picPosicao.Height <= cmdMove(1).Top And
                        picPosicao.Top >= cmdMove(0).Height Then
                    ' The new top is clamped between the bottom of cmdMove(0) and the top of
                    ' cmdMove(1). For example, with cmdMove(0) 240 high, a top of 250 dragged up
                    ' 30 gives 220, which is held at 240.
                    If picPosicao.Top + y - glfPosicaoY + picPosicao.Height > cmdMove(1).Top Then
                        picPosicao.Top = cmdMove(1).Top - picPosicao.Height
                    ElseIf picPosicao.Top + y - glfPosicaoY < cmdMove(0).Height Then
                        picPosicao.Top = cmdMove(0).Height
                    Else
                        picPosicao.Top = picPosicao.Top + y - glfPosicaoY
                    End If
                End If
            End If
        Catch ex As Exception
            If supTrataErro(Err, Me.Name) Then Stop
        End Try

    End Sub

    Private Sub picPosicao_MouseUp(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single) Handles picPosicao.MouseUp
        ' The thumb's offset from the track start is mapped to a scroll value. For example, Max
        ' 100, an offset of 500 and QuantidadeTwips 2000 give 25.
        zzzPosicaoScroll(VB6Methods.Round6(glfPropriedadesScroll.Max * (picPosicao.Top - cmdMove(0).Height) / glfPropriedadesScroll.QuantidadeTwips, 0))

    End Sub

    Private Sub picPosicao_Resize() Handles picPosicao.Resize
        Try
            ' Six lines outline the thumb. The bottom and right lines are paired at insets of 15
            ' and 30 twips (ScaleMode 1 converted to 7, centimeters), and the left and top lines
            ' sit at 0.
            With linBaixo1
                .X1 = 0
                .X2 = picPosicao.Width
                .Y1 = picPosicao.Height - ScaleY(15, 1, 7)
                .Y2 = picPosicao.Height - ScaleY(15, 1, 7)
            End With

            With linBaixo2
                .X1 = ScaleX(15, 1, 7)
                .X2 = picPosicao.Width - ScaleX(15, 1, 7)
                .Y1 = picPosicao.Height - ScaleY(30, 1, 7)
                .Y2 = picPosicao.Height - ScaleY(30, 1, 7)
            End With

            With linDir1
                .X1 = picPosicao.Width - ScaleX(15, 1, 7)
                .X2 = picPosicao.Width - ScaleX(15, 1, 7)
                .Y1 = 0
                .Y2 = picPosicao.Height - ScaleY(15, 1, 7)
            End With

            With linDir2
                .X1 = picPosicao.Width - ScaleX(30, 1, 7)
                .X2 = picPosicao.Width - ScaleX(30, 1, 7)
                .Y1 = ScaleY(15, 1, 7)
                .Y2 = picPosicao.Height - ScaleY(15, 1, 7)
            End With

            With linEsq1
                .X1 = 0
                .X2 = 0
                .Y1 = 0
                .Y2 = picPosicao.Height - ScaleY(15, 1, 7)
            End With

            With linTop1
                .X1 = 0
                .X2 = picPosicao.Width - ScaleX(15, 1, 7)
                .Y1 = 0
                .Y2 = 0
            End With

        Catch ex As Exception
            If supTrataErro(Err, Me.Name) Then Stop
        End Try
    End Sub

    Private Sub picTexto_Click() Handles picTexto.Click
        Try
            ' Clicks are ignored when no file is open.
            If glfArquivo = 0 Then Exit Sub

            ' While a panel is open, the click disables picTexto. Escape in Form_KeyDown enables
            ' it again.
            If panExporta.Visible = True Or panConfiguraImpressao.Visible = True Or panCancelaPesquisa.Visible = True _
                Or panImprimindo.Visible = True Then
                picTexto.Enabled = False
                Exit Sub
            Else

                panExporta.Visible = False
                panConfiguraImpressao.Visible = False
                zzzMostraOcultaBotoesBarraBotoes(True)

                ' In page-width zoom, the page-width and both search buttons stay disabled after
                ' the toolbar is shown again.
                If glfZoom = enuZoom.ZoomLarguraPagina Then
                    sbbButtonBar.ButtonEnabled("Largura da página") = False
                    sbbButtonBar.ButtonEnabled("Localiza") = False
                    sbbButtonBar.ButtonEnabled("Localiza próxima") = False
                End If
            End If
        Catch ex As Exception
            If supTrataErro(Err, Me.Name) Then Stop
        End Try
    End Sub

End Class
