' Private toolbar actions of the report viewer form, all sharing the form's glf fields. The three
' export routines recompute how many lines and columns fit on screen, call
' zzzMostraOcultaBotoesBarraBotoes(False), ask for a target file in the save dialog and, for a new
' name, record glfTipoExportacao and show panExporta; no file is written here. The view routines
' reset zoom, layout and scroll state, then redraw the page or reopen glfNomeArquivo in the chosen
' mode. The search routine stores the current page and scroll position, then hands the matching to
' zzzLocalizaString.
Imports VBLibrary

Partial Friend Class frmVisualizacaoRelatorio
	Inherits PrilaLio.SUForm
	
	''Variaveis globais do modulo...

#Region "Windows Form Designer generated code "
#End Region

	''' <summary>
	''' Prepares a PDF export. Under On Error Resume Next, errors in the metrics or dialog setup are
	''' skipped, and Err.Number after ShowSave decides the outcome.
	''' </summary>
	Private Sub zzzBotaoExportaPDF()
		Dim diretorioAtual As String = ""
		On Error Resume Next
		' Visible lines are picVertical height over line height minus one, e.g. 20 / 0.5 - 1 = 39;
		' a zero line height gives 0 instead of dividing by zero.
		If glfTamanhoLinha = 0 Then
			glfNrLinhasTela = 0
		Else
			glfNrLinhasTela = CShort(picVertical.Height / glfTamanhoLinha - 1)
		End If
		If glfTipoVisualizacao = enuTipoVisualizacao.GRAFICA Then
			If glfComprimentoMaiorCaracter = 0 Then
				glfNrColunasTela = 0
			Else
				glfNrColunasTela = CShort((hsbHorizontal.Width + fraPagina.Width) / glfComprimentoMaiorCaracter - 1)
			End If
		Else
			glfNrColunasTela = CShort(txtTexto.Width / 0.18836)
		End If
		zzzMostraOcultaBotoesBarraBotoes(False)
		diretorioAtual = CStr(VB6VariantMethods.CurDir6(""))
		' With a path, only the file name is kept and its last three characters become PDF:
		' "C:\rel\a.lst" gives "a.lst", then "a.PDF". Without a backslash, ".PDF" is appended
		' unless the name already ends in it, in which case glfArquivoSalvar keeps its prior
		' value.
		If InStr(glfNomeArquivo, "\") <> 0 Then
			glfArquivoSalvar = Strings.Right(glfNomeArquivo, VB6Methods.Len6(glfNomeArquivo) - InStrRev(glfNomeArquivo, "\"))
			glfArquivoSalvar = Strings.Left(glfArquivoSalvar, VB6Methods.Len6(glfArquivoSalvar) - 3) & "PDF"
		ElseIf UCase(Strings.Right(glfNomeArquivo, 4)) <> ".PDF" Then
			glfArquivoSalvar = glfNomeArquivo & ".PDF"
		End If
		dlgPesquisa.DialogTitle = "Exportar o relatório para o arquivo..."
		dlgPesquisa.Filter = "Portable Document Format (*.PDF)|*.PDF"
		dlgPesquisa.DefaultExt = "PDF"
		dlgPesquisa.FileName = glfArquivoSalvar
		dlgPesquisa.InitDir = CStr(VB6VariantMethods.CurDir6(""))
		dlgPesquisa.FilterIndex = 1
		dlgPesquisa.CancelError = True
		dlgPesquisa.Flags = 34822
		dlgPesquisa.ShowSave()
		' CancelError makes a cancelled dialog raise an error. The 32755 branch and the same-file
		' branch only restore the toolbar, so the panel opens only for a different file name.
		If Err.Number = 32755 Then
			zzzMostraOcultaBotoesBarraBotoes(True)
		ElseIf dlgPesquisa.FileName = glfNomeArquivo Then
			modTALMERIA.supSMsgBox("Não é possível realizar a exportação sobre o arquivo original.", 48)
			zzzMostraOcultaBotoesBarraBotoes(True)
		Else
			zzzLimpaSelecao(True)
			' The chosen name loses its last three characters, so "saida.txt" becomes "saida.PDF".
			glfArquivoSalvar = Strings.Left(dlgPesquisa.FileName, VB6Methods.Len6(dlgPesquisa.FileName) - 3) & "PDF"
			lblNomeArquivo.Caption = zzzAjustaCaminho(Strings.Left(dlgPesquisa.FileName, VB6Methods.Len6(dlgPesquisa.FileName) - 3) & "PDF", 55)
			glfTipoExportacao = enuTipoExportacao.supdf
			panExporta.Height = 3.836
			cmdGera.Enabled = True
			chkExportarLinhasBranco.Enabled = True
			chkExportarCabecalhoRodape.Enabled = True
			fraOpcoes.Visible = False
			cmdGera.Top = 1680
			cmdCancelaExportacao.Top = 1680
			zzzDisponibilizaCampos(False, 0)
			sbbButtonBar.Cancel = False
			panExporta.Visible = True
			zzzValidaFocoControles(1)
			' Restores the drive and folder captured before ShowSave; the first two characters of
			' the saved path give the drive, e.g. "C:". This happens only in this branch.
			ChDrive(Strings.Left(diretorioAtual, 2))
			ChDir(diretorioAtual)
		End If
	End Sub

	''' <summary>
	''' Follows the PDF flow for plain text. The suggested name replaces the last four characters of
	''' glfNomeArquivo with ".TXT".
	''' </summary>
	Private Sub zzzBotaoExportaTexto()
		Dim diretorioAtual As String = ""
		On Error Resume Next
		If glfTamanhoLinha = 0 Then
			glfNrLinhasTela = 0
		Else
			glfNrLinhasTela = CShort(picVertical.Height / glfTamanhoLinha - 1)
		End If
		If glfTipoVisualizacao = enuTipoVisualizacao.GRAFICA Then
			If glfComprimentoMaiorCaracter = 0 Then
				glfNrColunasTela = 0
			Else
				glfNrColunasTela = CShort((hsbHorizontal.Width + fraPagina.Width) / glfComprimentoMaiorCaracter - 1)
			End If
		Else
			glfNrColunasTela = CShort(txtTexto.Width / 0.18836)
		End If
		zzzMostraOcultaBotoesBarraBotoes(False)
		diretorioAtual = CStr(VB6VariantMethods.CurDir6(""))
		dlgPesquisa.DialogTitle = "Exportar o relatório para o arquivo..."
		dlgPesquisa.Filter = "Texto sem formatação (*.TXT)|*.TXT"
		dlgPesquisa.DefaultExt = "TXT"
		dlgPesquisa.FileName = Strings.Left(glfNomeArquivo, VB6Methods.Len6(glfNomeArquivo) - 4) & ".TXT"
		dlgPesquisa.InitDir = CStr(VB6VariantMethods.CurDir6(""))
		dlgPesquisa.FilterIndex = 1
		dlgPesquisa.CancelError = True
		dlgPesquisa.Flags = 34822
		dlgPesquisa.ShowSave()
		If Err.Number = 32755 Then
			zzzMostraOcultaBotoesBarraBotoes(True)
		ElseIf dlgPesquisa.FileName = glfNomeArquivo Then
			modTALMERIA.supSMsgBox("Não é possível realizar a exportação sobre o arquivo original.", 48)
			zzzMostraOcultaBotoesBarraBotoes(True)
		Else
			zzzLimpaSelecao(True)
			' Sets only the label, using the full path without zzzAjustaCaminho; glfArquivoSalvar
			' is not updated by this routine.
			lblNomeArquivo.Caption = Strings.Left(dlgPesquisa.FileName, VB6Methods.Len6(dlgPesquisa.FileName) - 3) & "TXT"
			glfTipoExportacao = enuTipoExportacao.suTXT
			panExporta.Height = 3.836
			cmdGera.Enabled = True
			chkExportarLinhasBranco.Enabled = True
			chkExportarCabecalhoRodape.Enabled = True
			fraOpcoes.Visible = True
			cmdGera.Top = 1680
			cmdCancelaExportacao.Top = 1680
			zzzDisponibilizaCampos(False, 0)
			sbbButtonBar.Cancel = False
			panExporta.Visible = True
			zzzValidaFocoControles(1)
			ChDrive(Strings.Left(diretorioAtual, 2))
			ChDir(diretorioAtual)
		End If
	End Sub

	''' <summary>
	''' Checks that Word can be started by creating an instance through COM and quitting it at once.
	''' Any creation error shows the warning and skips the dialog.
	''' </summary>
	Private Sub zzzBotaoExportaWord()
		Dim diretorioAtual As String = ""
		Dim aplicativoWord As Object = Nothing
		On Error Resume Next
		aplicativoWord = VB6Methods.CreateObject6("Word.Application", "")
		If Err.Number <> 0 Then
			modTALMERIA.supSMsgBox("O Microsoft Word não está instalado no computador ou a sua instalação está corrompida.", 48)
		Else
			aplicativoWord.Quit()
			aplicativoWord = Nothing
			If glfTamanhoLinha = 0 Then
				glfNrLinhasTela = 0
			Else
				glfNrLinhasTela = CShort(picVertical.Height / glfTamanhoLinha - 1)
			End If
			If glfTipoVisualizacao = enuTipoVisualizacao.GRAFICA Then
				If glfComprimentoMaiorCaracter = 0 Then
					glfNrColunasTela = 0
				Else
					glfNrColunasTela = CShort((hsbHorizontal.Width + fraPagina.Width) / glfComprimentoMaiorCaracter - 1)
				End If
			Else
				glfNrColunasTela = CShort(txtTexto.Width / 0.18836)
			End If
			zzzMostraOcultaBotoesBarraBotoes(False)
			diretorioAtual = CStr(VB6VariantMethods.CurDir6(""))
			dlgPesquisa.DialogTitle = "Exportar o relatório para o arquivo..."
			dlgPesquisa.Filter = "Microsoft Word (*.DOC)|*.DOC"
			dlgPesquisa.DefaultExt = "DOC"
			dlgPesquisa.FileName = Strings.Left(glfNomeArquivo, VB6Methods.Len6(glfNomeArquivo) - 4) & ".DOC"
			dlgPesquisa.InitDir = CStr(VB6VariantMethods.CurDir6(""))
			dlgPesquisa.FilterIndex = 1
			dlgPesquisa.CancelError = True
			dlgPesquisa.Flags = 34822
			dlgPesquisa.ShowSave()
			If Err.Number = 32755 Then
				zzzMostraOcultaBotoesBarraBotoes(True)
			ElseIf dlgPesquisa.FileName = glfNomeArquivo Then
				modTALMERIA.supSMsgBox("Não é possível realizar a exportação sobre o arquivo original.", 48)
				zzzMostraOcultaBotoesBarraBotoes(True)
			Else
				' Only the Word export shows the page-range controls, defaulting to all pages.
				' That is why the panel is taller and the buttons sit lower than in the PDF and
				' TXT exports.
				fraConfiguracoesPagina.Visible = True
				optTodas.Visible = True
				optPaginas.Visible = True
				mskIntervaloPaginas.Visible = True
				optTodas.Value = True
				lblDescricao.Visible = True
				zzzLimpaSelecao(True)
				glfArquivoSalvar = Strings.Left(dlgPesquisa.FileName, VB6Methods.Len6(dlgPesquisa.FileName) - 3) & "DOC"
				lblNomeArquivo.Caption = zzzAjustaCaminho(Strings.Left(dlgPesquisa.FileName, VB6Methods.Len6(dlgPesquisa.FileName) - 3) & "DOC", 55)
				glfTipoExportacao = enuTipoExportacao.suDOC
				panExporta.Height = 5.741
				cmdGera.Enabled = True
				chkExportarLinhasBranco.Enabled = True
				chkExportarCabecalhoRodape.Enabled = True
				fraOpcoes.Visible = True
				cmdGera.Top = 2730
				cmdCancelaExportacao.Top = 2730
				zzzDisponibilizaCampos(False, 0)
				sbbButtonBar.Cancel = False
				panExporta.Visible = True
				zzzValidaFocoControles(1)
				ChDrive(Strings.Left(diretorioAtual, 2))
				ChDir(diretorioAtual)
			End If
		End If
	End Sub

	''' <summary>
	''' Switches to page-width zoom and redraws the current page from the top. picPai stays hidden
	''' until after Refresh.
	''' </summary>
	Private Sub zzzBotaoLarguraPagina()
		On Error Resume Next
		picPai.Visible = False
		If glfTamanhoLinha = 0 Then
			glfNrLinhasTela = 0
		Else
			glfNrLinhasTela = CShort(picVertical.Height / glfTamanhoLinha - 1)
		End If
		If glfComprimentoMaiorCaracter = 0 Then
			glfNrColunasTela = 0
		Else
			glfNrColunasTela = CShort((hsbHorizontal.Width + fraPagina.Width) / glfComprimentoMaiorCaracter - 1)
		End If
		' From here errors are raised again rather than skipped.
		On Error GoTo 0
		glfZoom = enuZoom.ZoomLarguraPagina
		zzzLimpaSelecao(False)
		shpSombraInferior.Visible = False
		shpSombraLateral.Visible = False
		picTexto.Visible = False
		' picTexto is emptied, sized to zero and moved to its start offset, with the top line and
		' previous column set to 0, so zzzMostraFolha draws from a clean state.
		picTexto.Height = 0
		picTexto.Width = 0
		glfColunaAnterior = 0
		glfLinhaTopo = 0
		picTexto.Top = 0.3
		picTexto.Left = 0.3
		picTexto.Cls()
		picTexto.Visible = True
		zzzPosicaoScroll(0)
		hsbHorizontal.Value = 0
		glfLimparSelecao = False
		glfLimparString = False
		zzzAjustaForm()
		zzzMostraFolha(0, glfLinhasPolegada, glfPaginaAtual, 0)
		shpSombraInferior.Visible = True
		shpSombraLateral.Visible = True
		zzzResizeScroll()
		sbbButtonBar.ButtonEnabled("Largura da página") = False
		sbbButtonBar.ButtonEnabled("Localiza próxima") = False
		sbbButtonBar.ButtonEnabled("Localiza") = False
		Me.Refresh()
		picPai.Visible = True
	End Sub

	Private Sub zzzBotaoLocaliza()
		On Error Resume Next
		If glfTamanhoLinha = 0 Then
			glfNrLinhasTela = 0
		Else
			glfNrLinhasTela = CShort(picVertical.Height / glfTamanhoLinha - 1)
		End If
		If glfTipoVisualizacao = enuTipoVisualizacao.GRAFICA Then
			If glfComprimentoMaiorCaracter = 0 Then
				glfNrColunasTela = 0
			Else
				glfNrColunasTela = CShort((hsbHorizontal.Width + fraPagina.Width) / glfComprimentoMaiorCaracter - 1)
			End If
		End If
		On Error GoTo 0
		glfCancelaPesquisa = False
		glfPesquisa = Trim(VB6Methods.InputBox6("Informe uma expressão, para pesquisa no arquivo. Letras maiúsculas e minúsculas têm o mesmo valor.", "Expressão de pesquisa", "Texto", -1, -1))
		' A blank answer exits before any search state changes, and so does a cancelled input box,
		' which returns an empty string.
		If VB6Methods.Len6(glfPesquisa) = 0 Then
			Exit Sub
		End If
		glfOcorrenciaAtual = 1
		glfPaginaArmazenada = glfPaginaAtual
		glfPaginaPesquisaEsta = glfPaginaAtual
		lblPesquisando.Caption = "Pesquisando..."
		panCancelaPesquisa.Visible = True
		zzzMostraOcultaBotoesBarraBotoes(False)
		zzzDisponibilizaCampos(False, 0)
		glfAchouNoArquivo = False
		' The scroll value is held in glfOcorrencia while the scroll is pushed to its maximum and
		' back. glfOcorrencia is then reset to 0 before zzzLocalizaString runs.
		glfOcorrencia = glfPropriedadesScroll.Value
		zzzPosicaoScroll(glfPropriedadesScroll.Max)
		zzzPosicaoScroll(glfOcorrencia)
		glfOcorrencia = 0
		zzzLocalizaString(glfPesquisa, 0)
		panCancelaPesquisa.Visible = False
		picTexto.Enabled = True
		zzzMostraOcultaBotoesBarraBotoes(True)
		zzzDisponibilizaCampos(True, 0)
		' Enabled only when there is horizontal range, i.e. Max above 0.
		hsbHorizontal.Enabled = hsbHorizontal.Max > 0
	End Sub

	''' <summary>
	''' With no earlier expression, runs the Localiza button instead. Otherwise it sends F3, so the
	''' next match is found by whatever handles that key.
	''' </summary>
	Private Sub zzzBotaoLocalizaProxima()
		If glfPesquisa = "" Then
			sbbButtonBar.ButtonExecute("Localiza")
			Exit Sub
		End If
		My.Computer.Keyboard.SendKeys("{F3}")
	End Sub

	''' <summary>
	''' Switches to graphic view and reopens the current file in that mode. The scroll returns to
	''' the top only if AbreArquivo succeeds.
	''' </summary>
	Private Sub zzzBotaoModoGrafico()
		picPai.Visible = False
		glfTipoVisualizacao = enuTipoVisualizacao.GRAFICA
		sbbButtonBar.ButtonVisible("Muda para modo gráfico") = False
		sbbButtonBar.ButtonVisible("Muda para modo texto") = True
		sbbButtonBar.ButtonVisible("Largura da página") = True
		zzzMostraOcultaBotoesBarraBotoes(False)
		zzzDisponibilizaCampos(False, 0)
		zzzAjustaForm()
		sbbButtonBar.ButtonEnabled("Abre") = True
		sbbButtonBar.ButtonEnabled("Muda para modo texto") = True
		glfCancelaAbertura = False
		panCancelaPesquisa.Visible = True
		glfCancelaESC = False
		If glfNomeArquivo <> "" Then
			' The parentheses pass the name as an expression, so a ByRef parameter cannot change
			' glfNomeArquivo.
			If AbreArquivo((glfNomeArquivo), False) Then
				zzzPosicaoScroll(0)
			End If
		End If
		panCancelaPesquisa.Visible = False
		glfCancelaESC = False
		zzzAjustaReguaColunas(1)
		picPai.Visible = True
	End Sub

	''' <summary>
	''' Switches to text view and forces zoom to 1x, then reopens the file. With no file open, it
	''' only lays the form out again.
	''' </summary>
	Private Sub zzzBotaoModoTexto()
		glfTipoVisualizacao = enuTipoVisualizacao.TEXTUAL
		glfZoom = enuZoom.Zoom1x
		sbbButtonBar.ButtonVisible("Muda para modo gráfico") = True
		sbbButtonBar.ButtonVisible("Muda para modo texto") = False
		sbbButtonBar.ButtonVisible("Largura da página") = False
		zzzMostraOcultaBotoesBarraBotoes(False)
		zzzAjustaForm()
		glfCancelaAbertura = False
		sbbButtonBar.ButtonEnabled("Abre") = True
		sbbButtonBar.ButtonEnabled("Muda para modo gráfico") = True
		panCancelaPesquisa.Visible = True
		glfCancelaESC = False
		If glfNomeArquivo <> "" Then
			If AbreArquivo((glfNomeArquivo), False) Then
				zzzPosicaoScroll(0)
			End If
		Else
			zzzAjustaForm()
		End If
		panCancelaPesquisa.Visible = False
		glfCancelaESC = False
	End Sub


End Class
