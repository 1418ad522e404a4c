Option Explicit On

Imports System.Threading
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports VBLibrary


Partial Friend Class frmVisualizacaoRelatorio
	Inherits PrilaLio.SUForm
	'Janelas de visualização de relatórios

	'** Variáveis globais
	'------------------------(prefixo glf)-------------------------------------------

	'------------------------(prefixo zzz)-------------------------------------------


	#Region "SUGeneratedControlVariables"
	#End Region 

	Private Sub picTexto_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single) Handles picTexto.MouseDown

		Dim zzzContador As Integer
		Dim zzzSelectedTop As RECT
		Dim zzzTop As Single
		Dim zzzBottom As Single

		Try

			' Selection is ignored when no file is open (glfArquivo is 0, as set after a delete)
			' and in page-width zoom.
			If (glfArquivo = 0) Or (glfZoom = enuZoom.ZoomLarguraPagina) Then Exit Sub

			' While the export, print setup, search-cancel or printing panel is open, the text
			' area is disabled so clicks cannot change the selection behind the panel.
			If (panExporta.Visible = True) Or (panConfiguraImpressao.Visible = True) Or (panCancelaPesquisa.Visible = True) Or (panImprimindo.Visible = True) Then
				picTexto.Enabled = False
				Exit Sub
			End If

			' Button 2 is the right mouse button, which opens the context menu instead of
			' selecting.
			If Button = 2 Then
				PopupMenu(mnuMenu, VBRUN.MenuControlConstants.vbPopupMenuLeftAlign, Single.MinValue, Single.MinValue, Nothing)
				Exit Sub
			End If

			'Determina qual linha iremos selecionar
			For zzzContador = 1 To VB6ArrayMethods.UBound6(glfMatrizLinhas, 1)
				' The last line is tested first because the other branch reads element zzzContador
				' + 1, which would be out of range on the last line. A click below every line
				' therefore selects the last line.
				If VB6ArrayMethods.UBound6(glfMatrizLinhas, 1) = zzzContador Then
					'é a última linha
					glfLinhaSelecionada = zzzContador
					Exit For
				ElseIf (glfMatrizLinhas(zzzContador).AlturaAcumulada <= y) And (glfMatrizLinhas(zzzContador + 1).AlturaAcumulada > y) Then
					glfLinhaSelecionada = zzzContador
					Exit For
				End If
			Next zzzContador

			'Sai se o usuário clicou fora de uma linha
			If glfLinhaSelecionada > VB6ArrayMethods.UBound6(glfPaginaMemoria, 1) Then Exit Sub

			'Calcula a altura da linha que iremos selecionar
			zzzTop = glfMatrizLinhas(glfLinhaSelecionada).AlturaAcumulada
			' The last line has no next line to mark its bottom edge, so its own height is added
			' to its top.
			If glfLinhaSelecionada = VB6ArrayMethods.UBound6(glfMatrizLinhas, 1) Then
				zzzBottom = glfMatrizLinhas(glfLinhaSelecionada).AlturaAcumulada + glfMatrizLinhas(glfLinhaSelecionada).AlturaLinha
			Else
				zzzBottom = glfMatrizLinhas(glfLinhaSelecionada + 1).AlturaAcumulada
			End If

			'Seleciona (ou desseleciona) a linha
			picTexto.ScaleMode = VBRUN.ScaleModeConstants.vbPixels
			' DrawFocusRect draws by XOR, so drawing the previous rectangle again erases it.
			' glfLinhaPontilhada must therefore always hold exactly the last rectangle drawn.
			If glfLimparSelecao = True Then
				DrawFocusRect(picTexto.hDC, glfLinhaPontilhada)
			End If
			zzzSelectedTop.Top = Me.ScaleY(zzzTop, VBRUN.ScaleModeConstants.vbCentimeters, VBRUN.ScaleModeConstants.vbPixels)
			zzzSelectedTop.Left = 0
			zzzSelectedTop.Bottom = Me.ScaleY(zzzBottom, VBRUN.ScaleModeConstants.vbCentimeters, VBRUN.ScaleModeConstants.vbPixels)
			zzzSelectedTop.Right = picTexto.ScaleWidth
			DrawFocusRect(picTexto.hDC, zzzSelectedTop)
			glfLinhaPontilhada.Top = zzzSelectedTop.Top
			glfLinhaPontilhada.Left = zzzSelectedTop.Left
			glfLinhaPontilhada.Bottom = zzzSelectedTop.Bottom
			glfLinhaPontilhada.Right = zzzSelectedTop.Right
			picTexto.ScaleMode = VBRUN.ScaleModeConstants.vbCentimeters

			' This makes the next click erase the rectangle just drawn.
			glfLimparSelecao = True

			picTexto.ReleaseHdc()
			picTexto.Refresh()

		Catch excErro As Exception

			If supTrataErro(Err, "") Then Stop

		End Try

	End Sub

	''' <summary>
	''' This is a hand-drawn scroll bar. Clicking above or below the thumb (picPosicao) moves one
	''' LargeChange, clamped to 0 and Max. Holding the button repeats the move until MouseUp.
	''' </summary>
	Private Sub picVertical_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single) Handles picVertical.MouseDown

		'Se o botão pressionado foi o esquerdo
		Dim zzzHora As DateTime
		Try

			If Button = 1 Then
				glfPosicaoY = y


				'Se o indicador de progresso estiver abaixo do mouse, desça o indicador (caso ainda possível)
				If glfPosicaoY > picPosicao.Top Then

					If glfPropriedadesScroll.Value < glfPropriedadesScroll.Max Then
						'Incrementa o indicador de progresso em uma página
						If glfPropriedadesScroll.Value + glfPropriedadesScroll.LargeChange > glfPropriedadesScroll.Max Then
							zzzPosicaoScroll(glfPropriedadesScroll.Max)
						Else
							zzzPosicaoScroll(glfPropriedadesScroll.Value + glfPropriedadesScroll.LargeChange)
						End If
					End If

					zzzHora = Now
					glfPressionado = True
					'Posiciona uma sombra no lugar onde o botão seria para cima
					picSombra.Top = picPosicao.Top + picPosicao.Height
					' The shadow fills the track between the bottom of the thumb and the lower
					' button cmdMove(1).
					picSombra.Height = cmdMove(1).Top - (picPosicao.Top + picPosicao.Height)
					picSombra.Visible = True


					'Enquanto o botão do mouse estiver pressionado, movimenta-se uma barra
					Do While glfPressionado
						VB6Methods.DoEvents6()

						' Repeating continues only while the pointer is still below the thumb.
						' Once the thumb passes the pointer, the shadow is hidden and paging
						' stops.
						If picPosicao.Top + picPosicao.Height <= glfPosicaoY Then
							If (picSombra.Visible = False) Then
								picSombra.Visible = True
							End If

							' DateDiff in seconds is a whole number, so the product is 0 until one
							' second has passed and then at least 1000. Auto-repeat starts only
							' after that first second.
							If CDec(VB6Methods.Abs6(VB6VariantMethods.DateDiff6("s", zzzHora, Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))) * 1000 > 2 Then
								Call supDelay(20)
								If glfPropriedadesScroll.Value < glfPropriedadesScroll.Max Then
									'Incrementa o indicador de progresso em uma página
									If glfPropriedadesScroll.Value + glfPropriedadesScroll.LargeChange > glfPropriedadesScroll.Max Then
										zzzPosicaoScroll(glfPropriedadesScroll.Max)
									Else
										zzzPosicaoScroll(glfPropriedadesScroll.Value + glfPropriedadesScroll.LargeChange)
									End If
								End If

								'Posiciona uma sombra no lugar onde o botão seria para cima
								picSombra.Top = picPosicao.Top + picPosicao.Height
								picSombra.Height = cmdMove(1).Top - (picPosicao.Top + picPosicao.Height)
							End If
						Else
							'Caso contrário colocamos a sombra no meio da barra, como se o botão não se movesse
							picSombra.Visible = False
							'Posiciona uma sombra no lugar onde o botão seria para cima
							picSombra.Top = picPosicao.Top + picPosicao.Height
							picSombra.Height = cmdMove(1).Top - (picPosicao.Top + picPosicao.Height)
						End If

					Loop

				Else

					'Caso contrário sobe o indicador de progresso (caso ainda possível)

					If glfPropriedadesScroll.Value > 0 Then

						'Incrementa o indicador de progresso em uma página
						zzzPosicaoScroll(If(glfPropriedadesScroll.Value - glfPropriedadesScroll.LargeChange < 0, 0, glfPropriedadesScroll.Value - glfPropriedadesScroll.LargeChange))

					End If

					zzzHora = Now
					glfPressionado = True
					'Posiciona uma sombra no lugar onde o botão seria para baixo
					picSombra.Top = cmdMove(0).Height
					' The shadow fills the track between the upper button cmdMove(0) and the top
					' of the thumb.
					picSombra.Height = picPosicao.Top - cmdMove(0).Height
					picSombra.Visible = True

					'Enquanto o botão do mouse estiver pressionado, move-se uma barra
					Do While glfPressionado
						VB6Methods.DoEvents6()

						If glfPosicaoY <= picPosicao.Top Then

							If (picSombra.Visible = False) Then
								picSombra.Visible = True
							End If

							If CDec(VB6Methods.Abs6(VB6VariantMethods.DateDiff6("s", zzzHora, Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))) * 1000 > 2 Then
								Call supDelay(20)

								'Posiciona uma sombra no lugar onde o botão seria para baixo
								picSombra.Height = picPosicao.Top - cmdMove(0).Height
								If glfPropriedadesScroll.Value > 0 Then

									'Incrementa o indicador de progresso em uma página
									zzzPosicaoScroll(If(glfPropriedadesScroll.Value - glfPropriedadesScroll.LargeChange < 0, 0, glfPropriedadesScroll.Value - glfPropriedadesScroll.LargeChange))

								End If
							End If
						Else
							picSombra.Visible = False
							'Posiciona uma sombra no lugar onde o botão seria para baixo
							picSombra.Height = picPosicao.Top - cmdMove(0).Height
						End If
					Loop
				End If
				picSombra.Visible = False
			End If

		Catch excErro As Exception

			If supTrataErro(Err, "") Then Stop

		End Try

	End Sub

	Private Sub picVertical_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single) Handles picVertical.MouseMove

		' The pointer is tracked only while the left button is held, which is the case the
		' MouseDown loop waits on.
		If Button = 1 Then
			glfPosicaoY = y
		End If

	End Sub

	Private Sub picVertical_MouseUp(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single) Handles picVertical.MouseUp

		' This ends the repeat loop running inside picVertical_MouseDown.
		glfPressionado = False
		picSombra.Visible = False

	End Sub

	Private Sub picVertical_Resize() Handles picVertical.Resize

		' As in VB6, not for the size that the designer gives it (cmdMove is made after InitializeComponent).
		If Not ObjectIsInitializing Then zzzResizeScroll()

	End Sub

	Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui

		Dim zzzResultado As MsgBoxResult

		Try

			'é verificado se o usuário quer realmente excluir o arquivo
			zzzResultado = glbGenericas.EmiteQuestionamento("Você tem certeza de que deseja excluir o arquivo?", vbYesNo Or vbQuestion)

			If zzzResultado = vbYes Then

				' Permission is checked only after the user confirms, and nothing has been cleared
				' yet if it is refused.
				If Not supVerificaAutorizacao(mnuVisualizacaoRelatorio, "Exclui") Then Exit Sub

				'O controle é limpo
				picTexto.Cls()
				txtTexto.Text = ""

				'Desce a barra de rolagem vertical
				If glfTipoVisualizacao <> enuTipoVisualizacao.TEXTUAL Then
					zzzAjustaReguaCentimetrosVerticais(1)
					zzzAjustaReguaLinhas(6, 1)
				End If
				zzzPosicaoScroll(0)
				picTexto.Cls()

				mskPaginaAtual.Text = "0"

				zzzEnabledScroll(False)

				hsbHorizontal.Enabled = False
				lblStatus.Caption = ""
				glfMostrarMensagemFonte = ""

				'Desabilita e habilita botões
				cmdAnterior.Enabled = False
				cmdInicial.Enabled = False
				mskPaginaAtual.Enabled = False
				cmdFinal.Enabled = False
				cmdProxima.Enabled = False
				sbbButtonBar.ButtonEnabled("Exclui") = False

				sbbButtonBar.ButtonEnabled("Localiza") = False
				sbbButtonBar.ButtonEnabled("Localiza próxima") = False
				sbbButtonBar.ButtonEnabled("Imprime") = False
				sbbButtonBar.ButtonEnabled("Exporta para Texto") = False
				sbbButtonBar.ButtonEnabled("Exporta para HTML") = False
				sbbButtonBar.ButtonEnabled("Exporta para LibreOffice") = False
				sbbButtonBar.ButtonEnabled("Exporta para Microsoft Word") = False

				'Zoom gráfico
				sbbButtonBar.ButtonEnabled("Aumenta zoom") = False
				sbbButtonBar.ButtonEnabled("Diminui zoom") = False
				sbbButtonBar.ButtonEnabled("Largura da página") = False

				Me.Caption = "Visualização de Relatórios"

				'Fecha o arquivo contido no form
				VB6FileMethods.FileClose6(glfArquivo)
				glfArquivo = 0

				'Exclui o arquivo temporário
				If dlgPesquisa.FileName = "" Then
					Call supExcluiArquivo(glfNomeArquivo)
				Else
					Call supExcluiArquivo(dlgPesquisa.FileName)
				End If
				glfNomeArquivo = ""

			End If

		Catch excErro As Exception
			If supTrataErro(Err, "") Then Stop

		End Try

	End Sub

	Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime

		Dim zzzId As Short

		Try

			'Chama o formulário de identificação do usuário se necessário
			If Not supVerificaAutorizacao(mnuVisualizacaoRelatorio, "Imprime") Then Exit Sub

			'Bloqueia todos os botões
			Call zzzMostraOcultaBotoesBarraBotoes(False)
			Call zzzDisponibilizaCampos(False, 0)
			Call zzzValidaFocoControles(2)

			' The list is rebuilt from scratch so that List(zzzId) lines up with the printer
			' index. The printer remembered for this session is preselected; if none matches,
			' ListIndex is left untouched.
			cboImpressora.Clear()

			For zzzId = 0 To VisualBasic6_Support.Printers6.Count - 1 Step 1
				cboImpressora.AddItem(VisualBasic6_Support.Printers6(zzzId).DeviceName, -1)
				If cboImpressora.List(zzzId) = glfNomeImpressora Then
					cboImpressora.ListIndex = zzzId
				End If
			Next zzzId

			mskPaginaInicial.Text = "1"
			' The page range can be edited only when glfTemQuebraPagina is set. Pages are counted
			' from 1, so the last page is the upper bound of glfMatrizPaginas.
			mskPaginaInicial.Enabled = glfTemQuebraPagina

			mskPaginaFinal.Text = VB6ArrayMethods.UBound6(glfMatrizPaginas, 1)
			mskPaginaFinal.Enabled = glfTemQuebraPagina

			mskNrCopias.Text = "1"

			sbbButtonBar.Cancel = False
			panConfiguraImpressao.Visible = True
			'A próxima linha é necessária, em função do fato de nem todos os controles concederem foco
			panConfiguraImpressao.Refresh()

		Catch excErro As Exception

			If supTrataErro(Err, "") Then Stop

		End Try

	End Sub

	Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As System.String) Handles sbbButtonBar.OutrosEventos
		' The divisors can be zero, and in text mode glfComprimentoMaiorCaracter is forced to 0.
		' Resume Next lets a failed conversion leave the previous count in place. Example: height
		' 12 / line size 0.5 - 1 = 23 lines.
		On Error Resume Next

		'Quando o usuário clica em qualquer botão, calculamos o número de linhas e colunas caberão na tela
		glfNrLinhasTela = CShort(picVertical.Height / glfTamanhoLinha - 1)
		If glfTipoVisualizacao = enuTipoVisualizacao.TEXTUAL Then
			glfComprimentoMaiorCaracter = 0
		End If

		glfNrColunasTela = CShort((hsbHorizontal.Width + fraPagina.Width) / glfComprimentoMaiorCaracter - 1)

		' From here on, errors go to L26, which makes picPai visible again before reporting.
		On Error GoTo L26
		fraConfiguracoesPagina.Visible = False
		optTodas.Visible = False
		optPaginas.Visible = False
		mskIntervaloPaginas.Visible = False
		lblDescricao.Visible = False

		' The event name is also the permission key, so button captions and permission names must
		' match. Names not listed in the Select are authorised and then do nothing.
		If Not supVerificaAutorizacao(mnuVisualizacaoRelatorio, parEvento) Then Exit Sub

		Select Case parEvento
			Case "Abre"
				Call zzzBotaoAbre()
			Case "Localiza"
				Call zzzBotaoLocaliza()
			Case "Localiza próxima"
				Call zzzBotaoLocalizaProxima()
			Case "Exporta para Texto"
				Call zzzBotaoExportaTexto()
			Case "Exporta para PDF"
				Call zzzBotaoExportaPDF()
			Case "Exporta para HTML"
				Call zzzBotaoExportaHTML()
			Case "Aumenta zoom"
				Call zzzBotaoAumentaZoom()
			Case "Diminui zoom"
				Call zzzBotaoDiminuiZoom()
			Case "Muda para modo gráfico"
				Call zzzBotaoModoGrafico()
			Case "Muda para modo texto"
				Call zzzBotaoModoTexto()
			Case "Largura da página"
				Call zzzBotaoLarguraPagina()
			Case "Exporta para LibreOffice"
				Call zzzBotaoExportaLibreOffice()
			Case "Exporta para Microsoft Word"
				Call zzzBotaoExportaWord()
		End Select

		Exit Sub

L26:

		If Not picPai.Visible Then
			picPai.Visible = True
		End If

		If supTrataErro(Err, "") Then Stop

	End Sub

	Private Sub timRelogio_Timer() Handles timRelogio.Timer

		' The timer acts only once: it shows picTexto and disables itself.
		If Not picTexto.Visible Then
			timRelogio.Enabled = False
			picTexto.Visible = True
		End If

	End Sub

	''' <summary>
	''' This shortens parCaminho to at most parTamanho characters by replacing middle folders with
	''' "...". The first part (the drive) and the file name are kept as long as possible.
	''' </summary>
	Private Function zzzAjustaCaminho(ByVal parCaminho As System.String, ByVal parTamanho As Short) As String

		Dim zzzContador1 As Short
		Dim zzzContador2 As Short
		Dim zzzCaminho() As String
		Dim zzzConta As Short
		Dim zzzMeioCaminho As Short
		Dim zzzResultado As Short
		Dim zzzTemp As String 'Resultado temporário
		zzzTemp = ""

		Try

			If InStr(parCaminho, "\") = 0 Then
				'Não há diretórios para ajustar, então podemos retornar o caminho
				zzzAjustaCaminho = parCaminho
				Exit Function
			End If

			'** Primeiro, desdobramos o caminho
			ReDim zzzCaminho(0)
			zzzConta = VB6Methods.Len6(parCaminho)
			While InStr(parCaminho, "\") <> 0
				ReDim Preserve zzzCaminho(VB6ArrayMethods.UBound6(zzzCaminho, 1) + 1)
				zzzCaminho(VB6ArrayMethods.UBound6(zzzCaminho, 1)) = Strings.Left(parCaminho, InStr(parCaminho, "\") - 1)
				parCaminho = Mid(parCaminho, InStr(parCaminho, "\") + 1, VB6Methods.Len6(parCaminho))
			End While
			ReDim Preserve zzzCaminho(VB6ArrayMethods.UBound6(zzzCaminho, 1) + 1)
			zzzCaminho(VB6ArrayMethods.UBound6(zzzCaminho, 1)) = parCaminho

			'Caso o comprimento do arquivo seja maior do que o permitido,
			'então devemos iniciar a substituição, resultando um caminho
			'da forma:
			'C:\...\...\label.txt
			zzzResultado = 1
			' Folders are replaced from index 2 onwards, and the length is recounted each time.
			' Example with a limit of 20: "C:\Dados\Relatorios\Mensal\a.txt" has 32 characters and
			' becomes "C:\...\...\...\a.txt" with 20. Reaching the file name index sets
			' zzzMeioCaminho to -1, meaning this pass could not fit the limit.
			While zzzConta > parTamanho
				zzzResultado = zzzResultado + 1
				If zzzResultado = VB6ArrayMethods.UBound6(zzzCaminho, 1) Then
					zzzMeioCaminho = -1
					Exit While
				End If
				zzzCaminho(zzzResultado) = "..."

				'Incrementa de um somente para cada "..."
				zzzConta = 0
				For zzzContador1 = 1 To VB6ArrayMethods.UBound6(zzzCaminho, 1)
					zzzConta = zzzConta + VB6Methods.Len6(zzzCaminho(zzzContador1)) + 1
				Next zzzContador1
				zzzConta = zzzConta - 1
			End While


			'Caso não tenha sido possível substituir apenas as partes principais,
			'começamos também a substituir as partes "depois do meio do caminho"
			If zzzMeioCaminho <> 0 Then
				zzzMeioCaminho = 0
				zzzResultado = 1
				' The second pass blanks the parts from index 2 onwards, including the "..."
				' entries. Blank parts are counted without a separator because they are dropped
				' when joining.
				While zzzConta > parTamanho
					zzzResultado = zzzResultado + 1
					If zzzResultado = VB6ArrayMethods.UBound6(zzzCaminho, 1) Then
						zzzMeioCaminho = -1
						Exit While
					End If
					zzzCaminho(zzzResultado) = ""

					'Incrementa de um somente para cada "..."
					zzzConta = 0
					For zzzContador1 = 1 To VB6ArrayMethods.UBound6(zzzCaminho, 1)
						zzzConta = zzzConta + VB6Methods.Len6(zzzCaminho(zzzContador1)) + 1
						If zzzCaminho(zzzContador1) = "" Then
							zzzConta = zzzConta - 1
						End If
					Next zzzContador1
					zzzConta = zzzConta - 1
				End While

				'Meio caminho
				If zzzMeioCaminho = 0 Then
					zzzMeioCaminho = -1
					For zzzContador1 = 1 To VB6ArrayMethods.UBound6(zzzCaminho, 1)
						If zzzCaminho(zzzContador1) = "..." Then
							zzzMeioCaminho = 0
							Exit For
						End If
					Next zzzContador1
				End If
			End If


			'Colocamos o "C:\" se necessário (como o único outro método de sair do Loop exig
			'que seja um caminho relativo, podemos conferir com o meio caminho (caso contrário
			'apenas um aviso seria dado e ao clicar em um botão o diretório trocaria)
			If zzzMeioCaminho <> 0 Then
				zzzCaminho(1) = "..."
			End If

			'Finalmente, concatena o caminho
			zzzTemp = ""
			For zzzContador2 = 1 To VB6ArrayMethods.UBound6(zzzCaminho, 1)
				If zzzCaminho(zzzContador2) = "" Then
				Else
					zzzTemp = zzzTemp & "\" & zzzCaminho(zzzContador2)
				End If
			Next zzzContador2
			zzzTemp = Strings.Right(zzzTemp, VB6Methods.Len6(zzzTemp) - 1)

			zzzAjustaCaminho = zzzTemp

		Catch excErro As Exception

			If supTrataErro(Err, "") Then Stop

		End Try

	End Function

End Class
