' Drives the report preview window's buttons: moving between pages, the hold-to-scroll arrows,
' printing, exporting to TXT, HTM, SXW, DOC or PDF, and cancelling a search, a print or an export.
' The four page buttons share one sequence: clear the selection, reset the vertical scroll to 0,
' draw the target page, then realign the line ruler. Each of them does nothing while glfArquivo is
' 0. Printing and exporting run inside their own click handler behind a progress panel, while the
' cancel buttons raise shared flags such as glfCancelar, glfCancelaExportacao and
' glbRelatorioCancelado. After each operation the handlers work out again which scroll bars and
' controls are enabled, using the page array, the line array and the picture's size.
Imports PrilaLio
Imports VBLibrary

Partial Friend Class frmVisualizacaoRelatorio
    Inherits PrilaLio.SUForm

    '--------------------------------------------------------------------------------------------------------
    'número identificador do arquivo
    '--------------------------------------------------------------------------------------------------------
    '--------------------------------------------------------------------------------------------------------
    '--------------------------------------------------------------------------------------------------------
    '--------------------------------------------------------------------------------------------------------
    'variável que controla o cancelamento da impressão
    '--------------------------------------------------------------------------------------------------------
    'largura da área útil da folha do relatório, para preview
    '--------------------------------------------------------------------------------------------------------
    'número de linhas por polegada
    '--------------------------------------------------------------------------------------------------------
    'matriz de linhas do relatório
    '--------------------------------------------------------------------------------------------------------
    'matriz de páginas do relatório
    '--------------------------------------------------------------------------------------------------------
    '--------------------------------------------------------------------------------------------------------
    'nome da impressora padrão para ser impressa
    '--------------------------------------------------------------------------------------------------------
    'número máximo de espaços possíveis em uma linha da página
    '--------------------------------------------------------------------------------------------------------
    'número de colunas visíveis na tela
    '--------------------------------------------------------------------------------------------------------
    'número de linhas visíveis na tela
    '--------------------------------------------------------------------------------------------------------
    'página atual da visualização
    '--------------------------------------------------------------------------------------------------------
    'imagem de fundo da impressão
    '--------------------------------------------------------------------------------------------------------
    'texto a ser pesquisado
    '--------------------------------------------------------------------------------------------------------
    'controla o pressionamento do botão
    '--------------------------------------------------------------------------------------------------------
    '--------------------------------------------------------------------------------------------------------
    '--------------------------------------------------------------------------------------------------------
    '--------------------------------------------------------------------------------------------------------

    Private Sub cmdAnterior_Click() Handles cmdAnterior.Click

        Try

            ' A zero glfArquivo means no report file is open, so there is no page to move to. The
            ' Inicial, Final and Proxima handlers open with the same guard.
            If glfArquivo = 0 Then
                Exit Sub
            End If

            zzzLimpaSelecao(False)

            ' The vertical scroll goes back to 0 before the page is drawn, so the newly shown page
            ' starts at its top instead of at the old offset.
            zzzPosicaoScroll(0)

            ' Asks for the page before glfPaginaAtual. Pages are numbered from 1: cmdInicial_Click
            ' requests page 1 and cmdFinal_Click requests the upper bound of glfMatrizPaginas. The
            ' ruler is realigned afterwards so that it matches the page just drawn.
            zzzMostraFolha(0, glfLinhasPolegada, glfPaginaAtual - 1, 0)

            zzzAjustaReguaLinhas(glfLinhasPolegada, 1)

        Catch exVBNET As Exception
            'erro não catalogado
            If supTrataErro(Err(), "") Then : Stop : End If

        End Try

    End Sub

    ''' <summary>
    ''' Closes the print configuration panel without printing and brings the preview back to an
    ''' interactive state.
    ''' </summary>
    Private Sub cmdCancela_Click() Handles cmdCancela.Click

        Try

            'prepara a área de preview

            Me.panConfiguraImpressao.Visible = False


            zzzMostraOcultaBotoesBarraBotoes(True)
            zzzValidaFocoControles(0)


            Me.picTexto.Enabled = True

            ' Field group 0 is enabled only when the page array's upper bound exceeds 1, that is,
            ' when there are at least two pages. A one-page report passes False.
            zzzDisponibilizaCampos((VB6ArrayMethods.UBound6(glfMatrizPaginas, 1) > 1), 0)

            ' Group 2 is enabled when the picture's right edge passes the sheet width. For
            ' example, Left -200 plus Width 1400 gives 1200, which enables it against a sheet
            ' width of 1000.
            zzzDisponibilizaCampos(((Me.picTexto.Width + Me.picTexto.Left) > glfLarguraVisualizacaoFolha), 2)

            ' The vertical bar is enabled only when its Max is above 0, meaning there is something
            ' to scroll.
            zzzEnabledScroll((glfPropriedadesScroll.Max > 0))

            Me.hsbHorizontal.Enabled = Me.hsbHorizontal.Max > 0

        Catch exVBNET As Exception
            'erro não catalogado
            If supTrataErro(Err(), "") Then : Stop : End If

        End Try

    End Sub

    ''' <summary>
    ''' Sets the export-cancel flag, hides the export panel, shows the toolbar buttons again and
    ''' recomputes which scroll bars may be used.
    ''' </summary>
    Private Sub cmdCancelaExportacao_Click() Handles cmdCancelaExportacao.Click

        Try

            glfCancelaExportacao = True


            zzzMostraOcultaBotoesBarraBotoes(True)

            'prepara a área de preview
            Me.panExporta.Visible = False

            ' In graphic preview the horizontal bar depends on the picture's width in form units.
            ' In text preview it depends on character columns: a 132-column sheet on an 80-column
            ' screen enables it, while an 80-column sheet does not.
            If glfTipoVisualizacao = enuTipoVisualizacao.GRAFICA Then
                Me.hsbHorizontal.Enabled = ((Me.picTexto.Width + Me.picTexto.Left) > glfLarguraVisualizacaoFolha)
            Else
                Me.hsbHorizontal.Enabled = (glfNrColunasFolha > glfNrColunasTela)
            End If

            ' Vertical scrolling is allowed when the line array's upper bound reaches the number
            ' of visible lines. For example, 60 lines on a 40-line screen enables it, and 30 lines
            ' does not.
            zzzEnabledScroll((VB6ArrayMethods.UBound6(glfMatrizLinhas, 1) >= glfNrLinhasTela))

        Catch exVBNET As Exception
            'erro não catalogado
            If supTrataErro(Err(), "") Then : Stop : End If

        End Try

    End Sub

    ''' <summary>
    ''' Asks the user for confirmation before cancelling the running export. Answering No leaves
    ''' everything as it was.
    ''' </summary>
    Private Sub cmdCancelaImpressao_Click() Handles cmdCancelaImpressao.Click

        Try

            If glbGenericas.EmiteQuestionamento("Deseja realmente cancelar a exportação?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then

                ' For every format except TXT, only glbRelatorioCancelado is raised and the
                ' handler returns at once. cmdGera_Click then restores the layout itself and,
                ' seeing the flag, reports the export as cancelled.
                If glfTipoExportacao <> enuTipoExportacao.suTXT Then

                    glbRelatorioCancelado = True
                    Exit Sub

                End If

                'variável de cancelamento do relatório
                glfCancelar = True
                ' The TXT export is stopped through glfCancelar and glfCancelaExportacao, and the
                ' preview is made usable again right here. cmdGera_Click sets glfCancelaExportacao
                ' back to False before each TXT export, so an earlier cancel does not carry over.
                glfCancelaExportacao = True

                'prepara a área de preview

                Me.panConfiguraImpressao.Visible = False

                zzzMostraOcultaBotoesBarraBotoes(True)
                zzzValidaFocoControles(0)

                Me.picTexto.Enabled = True
                zzzDisponibilizaCampos(True, 0)

            End If

        Catch exVBNET As Exception
            'erro não catalogado
            If supTrataErro(Err(), "") Then : Stop : End If

        End Try

    End Sub

    ''' <summary>
    ''' Runs without a Try block because it only sets flags and hides a panel. It raises both
    ''' glfCancelaPesquisa and glfCancelaAbertura, so whichever of the search or the file opening is
    ''' running is flagged to stop.
    ''' </summary>
    Private Sub cmdCancelaPesquisa_Click() Handles cmdCancelaPesquisa.Click

        glfCancelaPesquisa = True
        glfCancelaAbertura = True

        Me.panCancelaPesquisa.Visible = False
        glfPesquisa = ""

    End Sub

    Private Sub cmdFinal_Click() Handles cmdFinal.Click

        Try

            If glfArquivo = 0 Then
                Exit Sub
            End If

            zzzLimpaSelecao(False)

            zzzPosicaoScroll(0)

            ' The upper bound of glfMatrizPaginas is the number of the last page, the same value
            ' NumeroPaginas returns. For example, a 12-page report goes to page 12.
            zzzMostraFolha(0, glfLinhasPolegada, VB6ArrayMethods.UBound6(glfMatrizPaginas, 1), 0)

            zzzAjustaReguaLinhas(glfLinhasPolegada, 1)

        Catch exVBNET As Exception
            'erro não catalogado
            If supTrataErro(Err(), "") Then : Stop : End If

        End Try

    End Sub

    ''' <summary>
    ''' Exports the open report in the format held in glfTipoExportacao and reports the outcome. It
    ''' validates first, then swaps the panels for the progress panel, runs one converter
    ''' synchronously, and finally re-enables the controls it disabled.
    ''' </summary>
    Private Sub cmdGera_Click() Handles cmdGera.Click

        Dim blnExportarSalvarCabeclalhoRodape As Boolean = False
        Dim blnExportarSalvarLinhasBranco As Boolean = False
        Dim blnErroExportacao As Boolean = False

        Try

            ' The page range is checked only when the user picked a range of pages. Both helpers
            ' must return True; the second one compares the typed range with NumeroPaginas.
            If optPaginas.Value Then
                If Not supCampoPreenchido(mskIntervaloPaginas) Then
                    Exit Sub
                End If

                If Not zzzVerificaIntervaloValido(mskIntervaloPaginas.Text) Then
                    supSMsgBox("Preencha o campo de intervalo de página corretamente.", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If

                If Not zzzPaginaForaIntervalo(mskIntervaloPaginas.Text, Me.NumeroPaginas) Then
                    supSMsgBox("Preencha o campo de intervalo de página corretamente.", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
            End If

            'habilita sempre (ESC) ou não
            glfCancelaESC = True

            'ajusta propriedades
            MousePointer = VBRUN.MousePointerConstants.vbHourglass

            ' The generate button and both option boxes stay disabled until the export ends. Both
            ' the normal path and the Catch block enable them again.
            cmdGera.Enabled = False
            chkExportarLinhasBranco.Enabled = False
            chkExportarCabecalhoRodape.Enabled = False

            glfCancelaESC = True

            'os dois Frames que estavam ativos são desativados
            panExporta.Visible = False
            panConfiguraImpressao.Visible = False

            'prepara o painel mostrando a ação e o nome do arquivo de origem
            lblAcao.Caption = "Exportando..."
            lblProgresso.Caption = ""

            lblNomeImpressora.Caption = zzzAjustaCaminho(lblNomeArquivo.Caption, 30)

            ' The caption ends up holding the source file name with its last four characters
            ' removed, and each format case then appends its own extension. For example, RELAT.REL
            ' becomes RELAT and then RELAT.PDF.
            lblNomeImpressora.Caption = Strings.Left(lblNomeArquivo.Caption, VB6Methods.Len6(lblNomeArquivo.Caption) - 4)

            cmdCancelaImpressao.Enabled = True

            ' Clears any cancellation left from an earlier non-TXT export, because
            ' cmdCancelaImpressao_Click raises glbRelatorioCancelado for those formats.
            If glfTipoExportacao <> enuTipoExportacao.suTXT Then glbRelatorioCancelado = False

            ' ZOrder(0) brings the progress panel in front of the other panels before it becomes
            ' visible.
            panImprimindo.ZOrder(0)

            Me.panImprimindo.Visible = True

            zzzLimpaSelecao(False)

            If (Me.chkExportarCabecalhoRodape.Value <> 0) Then
                blnExportarSalvarCabeclalhoRodape = True
            End If
            If (Me.chkExportarLinhasBranco.Value <> 0) Then
                blnExportarSalvarLinhasBranco = True
            End If

            ' Shows the page count here; the TXT case then replaces it with the text "Página 1 de
            ' N".
            lblProgresso.Caption = VB6ArrayMethods.UBound6(glfMatrizPaginas, 1)

            ' The chosen format decides which extension is added to the caption and which
            ' converter runs.
            Select Case glfTipoExportacao

                Case enuTipoExportacao.suTXT
                    lblNomeImpressora.Caption = lblNomeImpressora.Caption & ".TXT"

                    lblProgresso.Caption = "Página 1 de " & VB6ArrayMethods.UBound6(glfMatrizPaginas, 1)

                    glfCancelaExportacao = False

                    ' The text exporter hands back the Boolean directly, while the other formats
                    ' test the string their converter returns.
                    blnErroExportacao = zzzExportaTextoSemFormatacao(lblNomeImpressora.Caption)

                Case enuTipoExportacao.suHTM
                    lblNomeImpressora.Caption = lblNomeImpressora.Caption & ".HTM"

                    ' glbNomeArquivoDisco is set to the source file first, because this converter
                    ' is not given the source path as an argument. The background image position
                    ' is converted from millimetres to pixels: top and left come from the Y and X
                    ' coordinates, and bottom and right from the coordinate plus the height or
                    ' length. For example, X 10 mm with length 50 mm gives a right edge of 60 mm
                    ' before conversion.
                    glbNomeArquivoDisco = glfNomeArquivo
                    ' Every converter returns the file it wrote, and an empty string when it failed
                    ' or was cancelled; blnErroExportacao holds the success.
                    Dim strErro As String = supConverteFormatoRELparaHTML(glfPanoFundo.Caminho, ScaleY(glfPanoFundo.CoordenadaY, VBRUN.ScaleModeConstants.vbMillimeters, VBRUN.ScaleModeConstants.vbPixels), ScaleX(glfPanoFundo.CoordenadaX, VBRUN.ScaleModeConstants.vbMillimeters, VBRUN.ScaleModeConstants.vbPixels), ScaleY(glfPanoFundo.Altura + glfPanoFundo.CoordenadaY, VBRUN.ScaleModeConstants.vbMillimeters, VBRUN.ScaleModeConstants.vbPixels), ScaleX(glfPanoFundo.Comprimento + glfPanoFundo.CoordenadaX, VBRUN.ScaleModeConstants.vbMillimeters, VBRUN.ScaleModeConstants.vbPixels), lblNomeImpressora.Caption)
                    If strErro <> "" Then
                        blnErroExportacao = True
                    End If

                Case enuTipoExportacao.suSXW
                    lblNomeImpressora.Caption = lblNomeImpressora.Caption & ".SXW"

                    ' The SXW and DOC converters both receive the header/footer and blank-line
                    ' options and the lblProgresso label. DOC also takes the typed page range and
                    ' writes to glfArquivoSalvar, whereas SXW is given the caption's file name.
                    Dim strErro As String = supConverteFormatoRELparaSXW(glfNomeArquivo, Me.lblNomeImpressora.Caption, "", blnExportarSalvarCabeclalhoRodape, blnExportarSalvarLinhasBranco, Me.lblProgresso)
                    If strErro <> "" Then
                        blnErroExportacao = True
                    End If

                Case enuTipoExportacao.suDOC
                    lblNomeImpressora.Caption = lblNomeImpressora.Caption & ".DOC"

                    Dim strErro As String = supConverteFormatoRELparaDOC(glfNomeArquivo, glfArquivoSalvar, mskIntervaloPaginas.Text, blnExportarSalvarCabeclalhoRodape, blnExportarSalvarLinhasBranco, Me.lblProgresso)
                    If strErro <> "" Then
                        blnErroExportacao = True
                    End If

                Case enuTipoExportacao.supdf
                    Dim objConfigExportacao As New clsConfiguracaoRelatorio
                    lblNomeImpressora.Caption = lblNomeImpressora.Caption & ".PDF"

                    objConfigExportacao.SaidaPadrao = enuTipoSaidaImpressao.supdf
                    ' glfArquivoSalvar is split at its last backslash into the name part, with
                    ' ".PDF" removed, and the folder part; for example, C:\Saida\Rel.PDF gives Rel
                    ' and C:\Saida. A path with no backslash makes Left receive a length of -1,
                    ' which raises and lands in the Catch block.
                    objConfigExportacao.NomeArquivo = Replace(Strings.Right(glfArquivoSalvar, VB6Methods.Len6(glfArquivoSalvar) - InStrRev(glfArquivoSalvar, "\")), ".PDF", "")
                    objConfigExportacao.EnderecoArquivo = Strings.Left(glfArquivoSalvar, InStrRev(glfArquivoSalvar, "\") - 1)
                    objConfigExportacao.EnderecoArquivoREL = glfNomeArquivo
                    ' The background image is left out of the PDF.
                    objConfigExportacao.ImprimePanoFundo = False
                    Dim strErro As String = supConverteFormatoRELparaPDF(objConfigExportacao, 0.9F, lblProgresso)
                    If strErro <> "" Then
                        blnErroExportacao = True
                    End If

            End Select

            'resetando layout

            Me.panExporta.Visible = False

            ' The same layout reset runs whether the converter succeeded, failed or was cancelled.
            Me.MousePointer = VBRUN.MousePointerConstants.vbArrow

            zzzMostraOcultaBotoesBarraBotoes(True)

            zzzValidaFocoControles(0)

            Me.picTexto.Enabled = True

            zzzDisponibilizaCampos(True, 0)

            'exportação foi cancelada
            If glbRelatorioCancelado Then
                ' A cancellation overrides the converter's result, so a cancelled export is always
                ' reported as cancelled.
                blnErroExportacao = False
            End If

            ' Any outcome other than success, including a converter failure, shows the cancelled
            ' message.
            If blnErroExportacao Then
                supSMsgBox("A exportação foi concluída com sucesso.", MsgBoxStyle.Information)
            Else
                supSMsgBox("A exportação foi cancelada.", MsgBoxStyle.Exclamation)
            End If

            cmdGera.Enabled = True
            chkExportarCabecalhoRodape.Enabled = True
            chkExportarLinhasBranco.Enabled = True

            If glfTipoVisualizacao = enuTipoVisualizacao.GRAFICA Then
                Me.hsbHorizontal.Enabled = ((Me.picTexto.Width + Me.picTexto.Left) > glfLarguraVisualizacaoFolha)
            Else
                Me.hsbHorizontal.Enabled = (glfNrColunasFolha > glfNrColunasTela)
            End If

            Me.hsbHorizontal.Enabled = (Me.hsbHorizontal.Max > 0)

            ' Vertical scrolling is recomputed from the line count, the same way as in
            ' cmdCancelaExportacao_Click.
            zzzEnabledScroll((VB6ArrayMethods.UBound6(glfMatrizLinhas, 1) >= glfNrLinhasTela))

            ' ESC cancelling is switched off and the progress panel removed only at the very end,
            ' after the user has dismissed the message box.
            glfCancelaESC = False
            Me.panImprimindo.Visible = False

        Catch exVBNET As Exception

            ' On an error, the cursor, the generate button, the option boxes and the ESC flag are
            ' put back so the user can try again. The error itself is then passed to supTrataErro.
            Me.MousePointer = VBRUN.MousePointerConstants.vbArrow
            Me.cmdGera.Enabled = True
            glfCancelaESC = False

            chkExportarLinhasBranco.Enabled = True
            chkExportarCabecalhoRodape.Enabled = True
            'erro não catalogado
            If supTrataErro(Err(), "") Then : Stop : End If

        End Try

    End Sub

    ''' <summary>
    ''' Validates the print options, then prints the chosen page range on the selected printer while
    ''' the form is hidden and the MDI parent is disabled, and finally shows the form again.
    ''' </summary>
    Private Sub cmdImprime_Click() Handles cmdImprime.Click

        Try

            Dim shtNrCopias As Short


            ' glfCancelar is cleared first so that a cancel from an earlier run does not stop this
            ' print.
            glfCancelar = False

            'validações
            If Trim(mskNrCopias.Text) = "" Then
                supSMsgBox("Informe o número de cópias a serem impressas.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' CShort raises for text that cannot be converted to a Short, which sends the handler
            ' to the Catch block and its error message.
            shtNrCopias = CShort(mskNrCopias.Text)

            If shtNrCopias <= 0 Then
                supSMsgBox("O número de cópias não pode ser menor do que 1.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            If Not VB6Methods.IsNumeric6(mskPaginaInicial.Text) Then
                supSMsgBox("O valor da página inicial não é válido.", MsgBoxStyle.Exclamation)
                mskPaginaInicial.SetFocus()
                Exit Sub
            End If

            ' The pages are checked in this order: numeric, not beyond the last page, above zero,
            ' and start not after end. For example, with 10 pages, a range of 3 to 12 fails the
            ' final-page bound and 7 to 5 fails the order check.
            If CDbl(mskPaginaInicial.Text) > VB6ArrayMethods.UBound6(glfMatrizPaginas, 1) Then
                supSMsgBox("O valor da página inicial é muito alto. Essa página não existe.", MsgBoxStyle.Exclamation)
                mskPaginaInicial.SetFocus()
                Exit Sub
            End If

            If Not VB6Methods.IsNumeric6(mskPaginaFinal.Text) Then
                supSMsgBox("O valor da página final não é válido.", MsgBoxStyle.Exclamation)
                mskPaginaFinal.SetFocus()
                Exit Sub
            End If

            If CDbl(mskPaginaFinal.Text) > VB6ArrayMethods.UBound6(glfMatrizPaginas, 1) Then
                supSMsgBox("O valor da página final é muito alto. Essa página não existe.", MsgBoxStyle.Exclamation)
                mskPaginaFinal.SetFocus()
                Exit Sub
            End If

            If CInt(mskPaginaInicial.Text) <= 0 Then
                supSMsgBox("A página inicial não pode ser menor do que zero.", MsgBoxStyle.Exclamation)
                mskPaginaInicial.SetFocus()
                Exit Sub
            End If

            If Int(CObj(mskPaginaFinal.Text)) <= 0 Then
                supSMsgBox("A página final não pode ser menor do que zero.", MsgBoxStyle.Exclamation)
                mskPaginaFinal.SetFocus()
                Exit Sub
            End If

            If Int(CObj(mskPaginaInicial.Text)) > CInt(mskPaginaFinal.Text) Then
                supSMsgBox("A página final não pode ser menor que a inicial.", MsgBoxStyle.Exclamation)
                mskPaginaFinal.SetFocus()
                Exit Sub
            End If

            ' A ListIndex of -1 means no printer is selected in the combo box.
            If cboImpressora.ListIndex = -1 Then
                supSMsgBox("Selecione a impressora.", MsgBoxStyle.Exclamation)
                cboImpressora.SetFocus()
                Exit Sub
            End If

            'habilita sempre (ESC) ou não
            glfCancelaESC = True

            panConfiguraImpressao.Visible = False

            'prepara o painel mostrando a ação e o nome do arquivo de origem
            lblAcao.Caption = "Imprimindo..."
            lblProgresso.Caption = "Página " & mskPaginaInicial.Text & " de " & mskPaginaFinal.Text

            lblNomeImpressora.Caption = cboImpressora.Text

            panImprimindo.Visible = True

            zzzLimpaSelecao(False)

            ' The form is hidden and the MDI parent disabled during printing, so the preview
            ' cannot be used until zzzImprimeArquivo returns.
            Hide()

            supMDIEnabled(False)

            zzzMostraOcultaBotoesBarraBotoes(False)

            zzzDisponibilizaCampos(False, 0)

            ' The orientation is passed as 1 for portrait (optRetrato) and 2 otherwise, together
            ' with the selected printer name, the page range and the number of copies.
            zzzImprimeArquivo(glfNomeArquivo, cboImpressora.List(cboImpressora.ListIndex), CInt(mskPaginaInicial.Text), CInt(mskPaginaFinal.Text), CShort(mskNrCopias.Text), If(optRetrato.Value, 1S, 2S))

            supMDIEnabled(True)

            panImprimindo.Visible = False

            zzzValidaFocoControles(0)

            zzzMostraOcultaBotoesBarraBotoes(True)

            zzzDisponibilizaCampos(True, 0)

            glfCancelaESC = False

            ' The scroll bars are re-enabled from their own Max values, as in cmdCancela_Click.
            zzzEnabledScroll((glfPropriedadesScroll.Max > 0))

            Me.hsbHorizontal.Enabled = Me.hsbHorizontal.Max > 0

            ' The form is shown again modeless (0) when it is an MDI child or still in its modal loop
            ' (Hide does not end it here), and modal (1) otherwise.
            If Me.MDIChild Then
                Show(0, Nothing)
            Else
                Show(If(Modal, 0, 1), Nothing)
            End If

        Catch exVBNET As Exception

            ' The Catch block undoes the printing state step by step: the MDI parent is enabled,
            ' the error is shown, buttons and fields are restored, ESC is turned off, the progress
            ' panel is hidden, and the form is shown again only if Hide had already run.
            supMDIEnabled(True)

            glbInstanciaTratamentoErros.EmiteMensagemErro(Err())

            zzzMostraOcultaBotoesBarraBotoes(True)
            zzzDisponibilizaCampos(True, 0)

            glfCancelaESC = False

            panImprimindo.Visible = False

            If Not Me.Visible Then
                If Me.MDIChild Then
                    Show(0, Nothing)
                Else
                    Show(If(Modal, 0, 1), Nothing)
                End If
            End If

        End Try

    End Sub

    Private Sub cmdInicial_Click() Handles cmdInicial.Click

        Try

            If glfArquivo = 0 Then
                Exit Sub
            End If

            zzzLimpaSelecao(False)

            zzzPosicaoScroll(0)

            zzzMostraFolha(0, glfLinhasPolegada, 1, 0)

            zzzAjustaReguaLinhas(glfLinhasPolegada, 1)

        Catch exVBNET As Exception
            'erro não catalogado
            If supTrataErro(Err(), "") Then : Stop : End If

        End Try

    End Sub

    ''' <summary>
    ''' Double-clicking an arrow moves one SmallChange. A nonzero Index scrolls forward while Value
    ''' is below Max, and Index 0 scrolls back while Value is above 0.
    ''' </summary>
    Private Overloads Sub cmdMove_DblClick(ByRef Index As Short)

        Try

            If Index Then
                If glfPropriedadesScroll.Value < glfPropriedadesScroll.Max Then
                    zzzPosicaoScroll(glfPropriedadesScroll.Value + glfPropriedadesScroll.SmallChange)
                End If
            Else
                If glfPropriedadesScroll.Value > 0 Then
                    zzzPosicaoScroll(glfPropriedadesScroll.Value - glfPropriedadesScroll.SmallChange)
                End If
            End If

        Catch exVBNET As Exception
            'erro não catalogado
            If supTrataErro(Err(), "") Then : Stop : End If

        End Try

    End Sub

    ''' <summary>
    ''' Scrolls once when the left button is pressed and keeps scrolling while the button is held.
    ''' The loop pumps events with DoEvents6 so that cmdMove_MouseUp can clear glfPressionado and
    ''' end it.
    ''' </summary>
    Private Overloads Sub cmdMove_MouseDown(ByRef Index As Short, ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single)

        Dim dtmTempo As Date


        Try

            ' Only the left button, value 1, starts scrolling.
            If Button <> 1 Then : Exit Sub : End If

            If Index Then

                If glfPropriedadesScroll.Value < glfPropriedadesScroll.Max Then
                    zzzPosicaoScroll(glfPropriedadesScroll.Value + glfPropriedadesScroll.SmallChange)
                End If

                'armazena o tempo do click
                dtmTempo = Now

                'controla o pressionamento do botão
                glfPressionado = True

                'enquanto o botão não for soltado
                Do While glfPressionado

                    VB6Methods.DoEvents6()


                    'se passou o intervalo, scrolla a linha
                    If (CDec(VB6Methods.Abs6(VB6VariantMethods.DateDiff6("s", dtmTempo, Now))) * 1000) > 100 Then
                        ' DateDiff6 with "s" counts whole seconds, so the repeat starts only once
                        ' the seconds value has changed since the click. For example, 0 seconds
                        ' gives 0, which is not above 100, while 1 second gives 1000. From then
                        ' on, each pass calls supDelay(20) and moves one SmallChange while Value
                        ' is below Max.
                        supDelay(20)
                        If glfPropriedadesScroll.Value < glfPropriedadesScroll.Max Then
                            zzzPosicaoScroll(glfPropriedadesScroll.Value + glfPropriedadesScroll.SmallChange)
                        End If
                    End If
                Loop
            Else
                If glfPropriedadesScroll.Value > 0 Then
                    zzzPosicaoScroll(glfPropriedadesScroll.Value - glfPropriedadesScroll.SmallChange)
                End If

                'armazena o tempo do click
                dtmTempo = Now

                'controla o pressionamento do botão
                glfPressionado = True

                'enquanto o botão não for soltado

                Do While glfPressionado

                    VB6Methods.DoEvents6()


                    'se passou o intervalo, scrolla a linha
                    If (CDec(VB6Methods.Abs6(VB6VariantMethods.DateDiff6("s", dtmTempo, Now))) * 1000) > 100 Then
                        ' Uses the same timing as the forward branch, moving back while Value is
                        ' above 0.
                        supDelay(20)

                        If glfPropriedadesScroll.Value > 0 Then
                            zzzPosicaoScroll(glfPropriedadesScroll.Value - glfPropriedadesScroll.SmallChange)
                        End If
                    End If
                Loop
            End If

        Catch exVBNET As Exception
            'erro não catalogado
            If supTrataErro(Err(), "") Then : Stop : End If

        End Try

    End Sub

    ''' <summary>
    ''' Ends the hold-to-scroll loop in cmdMove_MouseDown by clearing the shared flag.
    ''' </summary>
    Private Overloads Sub cmdMove_MouseUp(ByRef Index As Short, ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single)

        'libera o pressionamento do botão
        glfPressionado = False

    End Sub

    Private Sub cmdProxima_Click() Handles cmdProxima.Click

        Try

            If glfArquivo = 0 Then
                Exit Sub
            End If

            zzzLimpaSelecao(False)

            zzzPosicaoScroll(0)

            ' Requests the page after glfPaginaAtual, using the same clear, scroll and ruler steps
            ' as the other page buttons.
            zzzMostraFolha(0, glfLinhasPolegada, glfPaginaAtual + 1, 0)

            zzzAjustaReguaLinhas(glfLinhasPolegada, 1)

        Catch exVBNET As Exception
            'erro não catalogado
            If supTrataErro(Err(), "") Then : Stop : End If

        End Try

    End Sub

    ''' <summary>
    ''' Returns the stored printer name in glfNomeImpressora unchanged.
    ''' </summary>
    Public ReadOnly Property NomeImpressora() As String
        Get
            Return glfNomeImpressora
        End Get
    End Property

    ''' <summary>
    ''' The page array's upper bound is the page count, which cmdGera_Click uses to validate the
    ''' typed page range.
    ''' </summary>
    Public ReadOnly Property NumeroPaginas() As Integer
        Get
            Return VB6ArrayMethods.UBound6(glfMatrizPaginas, 1)
        End Get
    End Property

End Class
