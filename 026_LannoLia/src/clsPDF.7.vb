Imports iTextSharp.text.pdf
Imports System.Drawing.Imaging
Imports System.IO
Imports iTextSharp.text

Partial Public Class clsPDF
	' dorsaBex - dorsaBex.dll - Funções Diversas

	' Fator de divisão da unidade de trabalho padrão = 28,34 = divide 1 cm
	' Fator de divisão da unidade de trabalho padrão = 72 = divide 1 inch = polegada
	' O sistema de coordenadas do PDF é padrão USP que tem como unidade de trabalho polegada
	' A unidade de trabalho pode ser alterada quando glfUnidadeDeMedidaPadrao for maior que zero, qualquer chamada de coordenadas
	' funciona que as coordenadas x e y são divididas em glfUnidadeMedidaPadrao, resultando em um valor que pode ser trabalho 
	' com diferentes unidades de trabalho
	Private Function zzzCurva(ByVal parX1 As Double, ByVal parY1 As Double, ByVal parX2 As Double, ByVal parY2 As Double, ByVal parX3 As Double, ByVal parY3 As Double) As String
		' Retorna o string relativo a uma curva
		zzzCurva = zzzFormataDouble(parX1, 2) & " " & zzzFormataDouble(parY1, 2) _
			 & " " & zzzFormataDouble(parX2, 2) & " " & zzzFormataDouble(parY2, 2) _
			 & " " & zzzFormataDouble(parX3, 2) & " " & zzzFormataDouble(parY3, 2) _
			 & " c"
	End Function

	Private Sub zzzDesenhaCodigoBarras(ByVal parResolucao As Double, _
									   ByVal parMargemEsquerda As Double, _
									   ByVal parMargemSuperior As Double, _
									   ByVal parAltura As Double, _
									   ByVal parCodigoBarras As String)
		' Imprime um codigo de barras ligado atraves de impressão na stream de saida
		' de uma pagina do documento
		' Resolução do código de barras

		' Convert to codigo de barras to string de 0 - 9 (13 caracteres)
		Dim lfIndice As Short
		' One non-digit anywhere makes the whole code go through zzzConverteCodigoParaNumero once.
		' The loop stops there, so the converted string is not checked again.
		For lfIndice = 0 To VBLibrary.VB6Methods.Len6(parCodigoBarras) - 1
			If Asc(Mid(parCodigoBarras, lfIndice + 1, 1)) < Asc("0") Or _
				Asc(Mid(parCodigoBarras, lfIndice + 1, 1)) > Asc("9") Then
				' caracter inválido foi digitado, converter codigoBarras
				parCodigoBarras = zzzConverteCodigoParaNumero(parCodigoBarras)
				Exit For
			End If
		Next

		' Para trabalhar no codigo de barras
		' basta chamar a funcao calculo tamanho codigo de barras, assim como a inicio codigo de barras
		' colocando a posição inicial, posição final de onde quer imprimir e fim do codigo de barras resolução

		' primeiro retornar o tamanho necessário para impressão documento (2,1,3,1)
		If CShort(zzzTamanhoCodigoBarras(parResolucao, parCodigoBarras)) = 0 Then
			zzzThrow("Ocorreu erro ao tentar calcular o tamanho do código de barras.")
		End If

		' Posição Inicial das barras
		Dim lfStreamLinha As String = ""
		' This is a Double, so every addition below keeps fractional bar widths, as in the
		' Regular version.
		Dim lfXparaBarras As Double = zzzInicioCodigoBarras(parMargemEsquerda, _
													parMargemSuperior, _
													parAltura, _
													parResolucao)
		' Criar Loop para código de barras
		Dim lfIndiceCodigo As Short
		' Two digits are consumed per step. Each pattern is read as widths in bar, space, bar,
		' space order, and X advances by both the bar and the space after it.
		While lfIndiceCodigo < VBLibrary.VB6Methods.Len6(parCodigoBarras)
			' pegar dois valores da tabela
			lfStreamLinha = glfArrayValorChar(zzzIndexChar(Mid(parCodigoBarras, lfIndiceCodigo + 1, 2)))

			' Criar as barras na stream lfStreamLinha
			zzzInsereBarra(lfXparaBarras, parMargemSuperior, zzzTamanhoBarra(parResolucao, Mid(lfStreamLinha, 1, 1)), parAltura)
			' insere primeira barra que é escura de tamanho indicado no primeir valor na tabela

			' Incrementa lfXParaBarras com a largura da barra escura desenhada
			lfXparaBarras = lfXparaBarras + zzzTamanhoBarra(parResolucao, Mid(lfStreamLinha, 1, 1))

			' Incrementa lfXParaBarras com a largura da barra clara
			lfXparaBarras = lfXparaBarras + zzzTamanhoBarra(parResolucao, Mid(lfStreamLinha, 2, 1))

			' Insere segunda barra cheia
			zzzInsereBarra(lfXparaBarras, parMargemSuperior, zzzTamanhoBarra(parResolucao, Mid(lfStreamLinha, 3, 1)), parAltura)

			' Incrementa lfXParaBarras com a largura da barra escura desenhada
			lfXparaBarras = lfXparaBarras + zzzTamanhoBarra(parResolucao, Mid(lfStreamLinha, 3, 1))

			' Incrementa lfXParaBarras com a largura da barra clara
			lfXparaBarras = lfXparaBarras + zzzTamanhoBarra(parResolucao, Mid(lfStreamLinha, 4, 1))

			' Insere terceira barra cheia
			zzzInsereBarra(lfXparaBarras, parMargemSuperior, zzzTamanhoBarra(parResolucao, Mid(lfStreamLinha, 5, 1)), parAltura)

			' Incrementa lfXParaBarras com a largura da barra escura desenhada
			lfXparaBarras = lfXparaBarras + zzzTamanhoBarra(parResolucao, Mid(lfStreamLinha, 5, 1))

			' Incrementa lfXParaBarras com a largura da barra clara
			lfXparaBarras = lfXparaBarras + zzzTamanhoBarra(parResolucao, Mid(lfStreamLinha, 6, 1))

			lfIndiceCodigo = lfIndiceCodigo + 2
		End While

		' Verifica se último caracter é vazio, se for é porquê falta caracter final de controle
		lfXparaBarras = zzzChecaCodigoChar(lfXparaBarras, parMargemSuperior, parAltura, parResolucao, parCodigoBarras)

		' Finaliza o código de barras
		lfXparaBarras = zzzFinalizaCodigoBarras(lfXparaBarras, parMargemSuperior, parAltura, parResolucao)
	End Sub

	Private Sub zzzDesenhaCodigoBarrasRegular(ByVal parResolucao As Double, _
											  ByVal parMargemEsquerda As Double, _
											  ByVal parMargemSuperior As Double, _
											  ByVal parAltura As Double, _
											  ByVal parCodigoBarras As String)
		' Imprime um codigo de barras ligado atraves de impressão na stream de saida
		' de uma pagina do documento
		' Resolução do código de barras

		' Convert to codigo de barras to string de 0 - 9 (13 caracteres)
		Dim lfIndice As Short
		For lfIndice = 0 To VBLibrary.VB6Methods.Len6(parCodigoBarras) - 1
			If Asc(Mid(parCodigoBarras, lfIndice + 1, 1)) < Asc("0") Or _
				Asc(Mid(parCodigoBarras, lfIndice + 1, 1)) > Asc("9") Then
				' caracter inválido foi digitado, converter codigoBarras
				parCodigoBarras = zzzConverteCodigoParaNumero(parCodigoBarras)
				Exit For
			End If
		Next

		' Para trabalhar no codigo de barras
		' basta chamar a funcao calculo tamanho codigo de barras, assim como a inicio codigo de barras
		' colocando a posição inicial, posição final de onde quer imprimir e fim do codigo de barras resolução

		' primeiro retornar o tamanho necessário para impressão documento (2,1,3,1)
		If zzzTamanhoCodigoBarrasRegular(parResolucao, parCodigoBarras) = 0 Then
			zzzThrow("Ocorreu erro ao tentar calcular o tamanho do código de barras.")
		End If

		' Posição Inicial das barras
		Dim lfStreamLinha As String = ""
		Dim lfXparaBarras As Double = zzzInicioCodigoBarrasRegular(parMargemEsquerda, _
																   parMargemSuperior, _
																   parAltura, _
																   parResolucao)
		' Criar Loop para código de barras
		Dim lfIndiceCodigo As Short
		' Two digits per step, drawn as five bar and space pairs. The first of each pair is filled
		' and the second only advances X.
		While lfIndiceCodigo < VBLibrary.VB6Methods.Len6(parCodigoBarras)
			' pegar dois valores da tabela
			lfStreamLinha = glfArrayValorChar(zzzIndexCharRegular(Mid(parCodigoBarras, lfIndiceCodigo + 1, 2)))

			' Criar as barras na stream lfStreamLinha
			zzzInsereBarraRegular(lfXparaBarras, parMargemSuperior, zzzTamanhoBarraRegular(parResolucao, Mid(lfStreamLinha, 1, 1)), parAltura)
			' insere primeira barra que é escura de tamanho indicado no primeir valor na tabela

			' Incrementa lfXParaBarras com a largura da barra escura desenhada
			lfXparaBarras = lfXparaBarras + zzzTamanhoBarraRegular(parResolucao, Mid(lfStreamLinha, 1, 1))

			' Incrementa lfXParaBarras com a largura da barra clara
			lfXparaBarras = lfXparaBarras + zzzTamanhoBarraRegular(parResolucao, Mid(lfStreamLinha, 2, 1))

			' Insere segunda barra cheia
			zzzInsereBarraRegular(lfXparaBarras, parMargemSuperior, zzzTamanhoBarraRegular(parResolucao, Mid(lfStreamLinha, 3, 1)), parAltura)

			' Incrementa lfXParaBarras com a largura da barra escura desenhada
			lfXparaBarras = lfXparaBarras + zzzTamanhoBarraRegular(parResolucao, Mid(lfStreamLinha, 3, 1))

			' Incrementa lfXParaBarras com a largura da barra clara
			lfXparaBarras = lfXparaBarras + zzzTamanhoBarraRegular(parResolucao, Mid(lfStreamLinha, 4, 1))

			' Insere terceira barra cheia
			zzzInsereBarraRegular(lfXparaBarras, parMargemSuperior, zzzTamanhoBarraRegular(parResolucao, Mid(lfStreamLinha, 5, 1)), parAltura)

			' Incrementa lfXParaBarras com a largura da barra escura desenhada
			lfXparaBarras = lfXparaBarras + zzzTamanhoBarraRegular(parResolucao, Mid(lfStreamLinha, 5, 1))

			' Incrementa lfXParaBarras com a largura da barra clara
			lfXparaBarras = lfXparaBarras + zzzTamanhoBarraRegular(parResolucao, Mid(lfStreamLinha, 6, 1))

			' Insere quarta barra cheia
			zzzInsereBarraRegular(lfXparaBarras, parMargemSuperior, zzzTamanhoBarraRegular(parResolucao, Mid(lfStreamLinha, 7, 1)), parAltura)

			' Incrementa lfXParaBarras com a largura da barra escura desenhada
			lfXparaBarras = lfXparaBarras + zzzTamanhoBarraRegular(parResolucao, Mid(lfStreamLinha, 7, 1))

			' Incrementa lfXParaBarras com a largura da barra clara
			lfXparaBarras = lfXparaBarras + zzzTamanhoBarraRegular(parResolucao, Mid(lfStreamLinha, 8, 1))

			' Insere Quinta barra cheia
			zzzInsereBarraRegular(lfXparaBarras, parMargemSuperior, zzzTamanhoBarraRegular(parResolucao, Mid(lfStreamLinha, 9, 1)), parAltura)

			' Incrementa lfXParaBarras com a largura da barra escura desenhada
			lfXparaBarras = lfXparaBarras + zzzTamanhoBarraRegular(parResolucao, Mid(lfStreamLinha, 9, 1))

			' Incrementa lfXParaBarras com a largura da barra clara
			lfXparaBarras = lfXparaBarras + zzzTamanhoBarraRegular(parResolucao, Mid(lfStreamLinha, 10, 1))

			lfIndiceCodigo = lfIndiceCodigo + 2
		End While

		' Finaliza o código de barras
		lfXparaBarras = zzzFinalizaCodigoBarrasRegular(lfXparaBarras, parMargemSuperior, parAltura, parResolucao)
	End Sub

	''' <summary>
	''' Dash lengths scale with the unit factor and Int truncates them. Example: factor 28.34 gives
	''' [453 226 ] for suTracejado1. Unknown styles fall back to a solid line.
	''' </summary>
	Private Function zzzEstiloLinha(ByVal parEstiloLinha As enuEstiloLinha) As String
		' Configura a quantidade de tracos a serem acumulados para a linha
		Select Case parEstiloLinha
			Case enuEstiloLinha.suContinuo
				zzzEstiloLinha = "[] 0 d"
			Case enuEstiloLinha.suTracejado1
				zzzEstiloLinha = "[" & CStr(Int(16 * glfUnidadeMedidaPadrao)) & " " _
						  & CStr(Int(8 * glfUnidadeMedidaPadrao)) & " ] 0 d"
			Case enuEstiloLinha.suTracejado2
				zzzEstiloLinha = "[" & CStr(Int(8 * glfUnidadeMedidaPadrao)) & " " _
						  & CStr(Int(7 * glfUnidadeMedidaPadrao)) & " " _
						  & CStr(Int(2 * glfUnidadeMedidaPadrao)) & " " _
						  & CStr(Int(7 * glfUnidadeMedidaPadrao)) & " ] 0 d"
			Case enuEstiloLinha.suTracejado3
				zzzEstiloLinha = "[" & CStr(Int(8 * glfUnidadeMedidaPadrao)) & " " _
						  & CStr(Int(4 * glfUnidadeMedidaPadrao)) & " " _
						  & CStr(Int(2 * glfUnidadeMedidaPadrao)) & " " _
						  & CStr(Int(4 * glfUnidadeMedidaPadrao)) & " " _
						  & CStr(Int(2 * glfUnidadeMedidaPadrao)) & " " _
						  & CStr(Int(4 * glfUnidadeMedidaPadrao)) & " ] 0 d"
			Case Else
				zzzEstiloLinha = "[] 0 d"
		End Select
	End Function

	''' <summary>
	''' Stop pattern widths in order bar, space, bar, space, bar, space, bar: 2 3 3 1 1 1 2. Returns
	''' the X just past the last bar.
	''' </summary>
	Private Function zzzFinalizaCodigoBarras(ByVal parPosicao As Double, _
											 ByVal parMargemSuperior As Double, _
											 ByVal parTamanho As Double, _
											 ByVal parResolucao As Double) As Double
		' Enviar a string de finalização do código de barras
		' entra parPosicao que é a próxima posição para incluir caracter
		' e retorna ParPosicao que é a posição atual das barras
		' X da barra escura, é X (final da barra anterior) + largura da barra escura
		' X da barra clara é X da barra escura + largura da barra escura calculada anteriormente
		' Insere primeira barra cheia
		zzzInsereBarra(parPosicao, parMargemSuperior, zzzTamanhoBarra(parResolucao, "2"), parTamanho)
		' Incrementa Posicao com valor da barra chiea
		parPosicao = parPosicao + zzzTamanhoBarra(parResolucao, "2")

		' Incrementa parPosicao com a largura da barra clara
		parPosicao = parPosicao + zzzTamanhoBarra(parResolucao, "3")

		' Insere Terceira Barra Com preenchimento
		zzzInsereBarra(parPosicao, parMargemSuperior, zzzTamanhoBarra(parResolucao, "3"), parTamanho)
		' Incrementa Posicao com valor da barra chiea
		parPosicao = parPosicao + zzzTamanhoBarra(parResolucao, "3")

		' Incrementa Posição com a largura da barra clara
		parPosicao = parPosicao + zzzTamanhoBarra(parResolucao, "1")

		'Segunda Barra cheia
		zzzInsereBarra(parPosicao, parMargemSuperior, zzzTamanhoBarra(parResolucao, "1"), parTamanho)
		' Incrementa Posicao com largura da segunda barra
		parPosicao = parPosicao + zzzTamanhoBarra(parResolucao, "1")

		' Incrementa Posição com a Largura da Barra Clara
		parPosicao = parPosicao + zzzTamanhoBarra(parResolucao, "1")

		'Terceira Barra cheia
		zzzInsereBarra(parPosicao, parMargemSuperior, zzzTamanhoBarra(parResolucao, "2"), parTamanho)
		' Incrementa Posicao com largura da segunda barra
		parPosicao = parPosicao + zzzTamanhoBarra(parResolucao, "2")

		Return parPosicao
	End Function

	''' <summary>
	''' Stop pattern widths: bar 3, space 1, bar 1. Returns the X just past the last bar.
	''' </summary>
	Private Function zzzFinalizaCodigoBarrasRegular(ByVal parPosicao As Double, _
													ByVal parMargemSuperior As Double, _
													ByVal parTamanho As Double, _
													ByVal parResolucao As Double) As Double
		' Enviar a string de finalização do código de barras
		' Entra parPosicao que é a próxima posição para incluir caracter
		' E retorna ParPosicao que é a posição atual das barras

		' X da barra clara é X da barra escura + largura da barra escura calculada anteriormente
		' Insere primeira barra cheia
		zzzInsereBarraRegular(parPosicao, parMargemSuperior, zzzTamanhoBarraRegular(parResolucao, "3"), parTamanho)
		' Incrementa Posicao com valor da barra cheia
		parPosicao += zzzTamanhoBarraRegular(parResolucao, "3")

		' Incrementa parPosicao com a largura da barra clara
		parPosicao += zzzTamanhoBarraRegular(parResolucao, "1")

		' Insere segunda Barra Com preenchimento
		zzzInsereBarraRegular(parPosicao, parMargemSuperior, zzzTamanhoBarraRegular(parResolucao, "1"), parTamanho)
		' Incrementa Posicao com valor da barra chiea
		parPosicao += zzzTamanhoBarraRegular(parResolucao, "1")

		Return parPosicao
	End Function

	Private Function zzzFormataDouble(ByVal parValor As Object, Optional ByVal parZero As Short = 2) As String
		' Retornar double formatado em pontuação americana
		'Não é mais double, mas Nothing, Decimal ou Single
		zzzFormataDouble = Replace(VBLibrary.VB6Methods.Format6(parValor, "###0." & VBLibrary.VB6Methods.String6(parZero, "0"), 0, 0), ",", ".")
	End Function

	''' <summary>
	''' FormatMessage returns the number of characters written, 0 on failure, so an unknown code
	''' yields an empty string.
	''' </summary>
	Private Function zzzGetWin32ErrorDescription(ByVal ErrorCode As Integer) As String
		Const FORMAT_MESSAGE_FROM_SYSTEM As Integer = &H1000
		Dim Ret As Integer, Buf As String

		' Aloca um buffer para a descrição do erro
		Buf = Space(2048)

		' Tenta pegar a descrição do erro
		Ret = FormatMessage(FORMAT_MESSAGE_FROM_SYSTEM, 0, ErrorCode, 0, Buf, VBLibrary.VB6Methods.Len6(Buf), 0)

		' Corta o buffer no tamanho certo (cortando os espaços)
		Buf = Left(Buf, Ret)

		' Finalmente retorna a descrição do erro
		Return Buf
	End Function

	Private Function zzzHtml2RGB(ByVal parCor As String) As tyfRGB
		'Passa a cor do formato html para o formato RGB

		Dim lfCor As String
		' Short values are left-padded with zeros and only the last six characters are kept.
		' Example: "FF" gives "0000FF", so R=0, G=0, B=255. An empty string gives black. A non-hex
		' pair makes CByte throw.
		lfCor = Right("000000" & parCor, 6)
		zzzHtml2RGB.suCorR = CByte("&h" & Mid(lfCor, 1, 2))
		zzzHtml2RGB.suCorG = CByte("&h" & Mid(lfCor, 3, 2))
		zzzHtml2RGB.suCorB = CByte("&h" & Mid(lfCor, 5, 2))

	End Function

	Private Sub zzzImprimeCelula2(ByVal parTexto As String, _
								  ByVal parMargemEsquerda As Double, _
								  ByVal parMargemSuperior As Double, _
								  ByVal parLargura As Double, _
								  ByVal parDistanciaEntreLinhas As Double, _
								  Optional ByVal parURLLink As String = "")
		' Criar uma célula em um documento PDF ou retangulo preenchido

		Dim lfFonteIndex As Short
		Dim lfFontePDF As Short
		Dim lfMargemAlinhamento As Short = 0
		Dim lfLarguraEspacoSpool As Short
		Dim lfOperador As String = ""
		Dim lfStream As String = ""
		Dim lfTextoCelula As String = zzzEscapaTexto(parTexto)

		' Achar numeração da fonte
		If glfNomeFonte = "" Then
			lfFontePDF = 1
		Else
			For lfFonteIndex = 0 To VBLibrary.VB6ArrayMethods.UBound6(glfFonte, 1)
				If glfFonte(lfFonteIndex) = glfNomeFonte Then
					lfFontePDF = lfFonteIndex + 1
					Exit For
				End If
			Next
		End If

		' Verificar e ajustar se fonte foi aberta com tamanho zero
		If glfTamanhoFonte = 0 Then
			' The fallback of 10 is stored in the field, so later cells keep it too.
			glfTamanhoFonte = 10
		End If

		' Verificar cor das linhas
		If glfCorLinha <> "" Then
			zzzImprimeStream(glfTemporarioStream, Trim(glfCorLinha))
		End If

		' Verificar cor do desenho
		If glfCorDesenho <> "" Then
			zzzImprimeStream(glfTemporarioStream, glfCorDesenho)
		End If

		' Desenhar retangulo preenchimento
		If glfBordaCheia Or glfTipoBorda = "1" Then
			If glfBordaCheia Then
				If glfTipoBorda = "1" Then
					lfOperador = "B"
				Else
					lfOperador = "f"
				End If
			Else
				lfOperador = "S"
			End If
			' PDF y grows upward from the bottom, so y is page height minus the scaled top margin,
			' and the height is negative so the rectangle extends down. Example: height 842, top
			' 2, factor 28.34 gives y = 842 - 56.68 = 785.32. B fills and strokes, f only fills, S
			' only strokes.
			lfStream = zzzFormataDouble(parMargemEsquerda * glfUnidadeMedidaPadrao, 2) & " " _
				 & zzzFormataDouble(glfAlturaPagina(glfPaginaIndex - 1) - (parMargemSuperior * glfUnidadeMedidaPadrao), 2) & " " _
				 & zzzFormataDouble(parLargura * glfUnidadeMedidaPadrao, 2) & " " _
				 & zzzFormataDouble(-parDistanciaEntreLinhas * glfUnidadeMedidaPadrao, 2) & " " _
				 & "re " & lfOperador & vbCr
		End If


		' Desenhar linha para cada borda

		If (glfTipoBorda <> "0") And (glfTipoBorda <> "1") Then

			' The line width is written before the edge segments so it applies to them.
			zzzImprimeStream(glfTemporarioStream, zzzFormataDouble(glfLarguraLinha * glfUnidadeMedidaPadrao, 2) & " w")
			If InStr(1, glfTipoBorda, "L", CompareMethod.Text) Then ' Esquerda
				lfStream = lfStream & zzzFormataDouble(parMargemEsquerda * glfUnidadeMedidaPadrao, 2) & " " _
					 & zzzFormataDouble(glfAlturaPagina(glfPaginaIndex - 1) - (parMargemSuperior * glfUnidadeMedidaPadrao), 2) & " m " _
					 & zzzFormataDouble(parMargemEsquerda * glfUnidadeMedidaPadrao, 2) & " " _
					 & zzzFormataDouble(glfAlturaPagina(glfPaginaIndex - 1) - ((parMargemSuperior + parDistanciaEntreLinhas) * glfUnidadeMedidaPadrao), 2) & " l S" & vbCr

			End If

			If InStr(1, glfTipoBorda, "T", CompareMethod.Text) Then ' Borda no Topo
				lfStream = lfStream & zzzFormataDouble(parMargemEsquerda * glfUnidadeMedidaPadrao, 2) & " " _
					 & zzzFormataDouble(glfAlturaPagina(glfPaginaIndex - 1) - (parMargemSuperior * glfUnidadeMedidaPadrao), 2) & " m " _
					 & zzzFormataDouble(parMargemEsquerda * glfUnidadeMedidaPadrao + parLargura * glfUnidadeMedidaPadrao, 2) & " " _
					 & zzzFormataDouble(glfAlturaPagina(glfPaginaIndex - 1) - (parMargemSuperior * glfUnidadeMedidaPadrao), 2) & " l S " & vbCr
			End If

			If InStr(1, glfTipoBorda, "R", CompareMethod.Text) Then ' Borda a Direita
				lfStream = lfStream & zzzFormataDouble(parMargemEsquerda * glfUnidadeMedidaPadrao + parLargura * glfUnidadeMedidaPadrao, 2) & " " _
					 & zzzFormataDouble(glfAlturaPagina(glfPaginaIndex - 1) - (parMargemSuperior * glfUnidadeMedidaPadrao), 2) & " m " _
					 & zzzFormataDouble(parMargemEsquerda * glfUnidadeMedidaPadrao + parLargura * glfUnidadeMedidaPadrao, 2) & " " _
					 & zzzFormataDouble(glfAlturaPagina(glfPaginaIndex - 1) - ((parMargemSuperior + parDistanciaEntreLinhas) * glfUnidadeMedidaPadrao), 2) & " l S " & vbCr
			End If

			If InStr(1, glfTipoBorda, "B", CompareMethod.Text) Then ' Borda embaixo
				lfStream = lfStream & zzzFormataDouble(parMargemEsquerda * glfUnidadeMedidaPadrao, 2) & " " _
					 & zzzFormataDouble(glfAlturaPagina(glfPaginaIndex - 1) - ((parMargemSuperior + parDistanciaEntreLinhas) * glfUnidadeMedidaPadrao), 2) & " m " _
					 & zzzFormataDouble(parMargemEsquerda * glfUnidadeMedidaPadrao + parLargura * glfUnidadeMedidaPadrao, 2) & " " _
					 & zzzFormataDouble(glfAlturaPagina(glfPaginaIndex - 1) - ((parMargemSuperior + parDistanciaEntreLinhas) * glfUnidadeMedidaPadrao), 2) & " l S " & vbCr
			End If
		End If

		' Deixar tipo de borda para zeros
		glfTipoBorda = "0"

		' Posicionar texto, baseado em alinhamento
		If glfAlinhamento = "" Then ' Se não setado, usar default esquerda
			' The default is stored in the field, so it also applies to later cells.
			glfAlinhamento = "L"
		End If
		Select Case glfAlinhamento
			Case "R" ' Justificado à direita
				' Calcular tamanho da string
				lfLarguraEspacoSpool = LarguraString(parTexto, glfNomeFonte, glfTamanhoFonte)
				' Calcular margem apartir da direita até espaço necessário para imprimir texto
				lfMargemAlinhamento = parLargura * glfUnidadeMedidaPadrao - glfMargemCelula - VBLibrary.VB6Methods.Format6(lfLarguraEspacoSpool, "###0.00", 0, 0)
			Case "C" ' Centralizado
				' Calcular tamanho da string
				lfLarguraEspacoSpool = LarguraString(parTexto, glfNomeFonte, glfTamanhoFonte)
				' Calcular margem para centralizar o texto
				lfMargemAlinhamento = (parLargura * glfUnidadeMedidaPadrao - lfLarguraEspacoSpool) / 2
			Case "L" ' Justificado à esquerda
				lfMargemAlinhamento = 2 * glfMargemCelula
			Case "FJ" ' Justificado completo
				Dim LarguraCelula As Double
				' Full justify: the width left after one cell margin per gap (spaces plus one) is
				' split over the spaces. With no spaces it divides by 1 instead of 0. Example: 200
				' units wide, margin 2, 3 spaces gives 200 - 4*2 = 192; text 150 wide gives (192 -
				' 150) / 3 = 14 per space.
				LarguraCelula = parLargura * glfUnidadeMedidaPadrao - (zzzContaCaracteres(parTexto, " ") + 1) * glfMargemCelula
				glfLarguraString = (LarguraCelula - LarguraString(parTexto, glfNomeFonte, glfTamanhoFonte)) / (If(zzzContaCaracteres(parTexto, " ") = 0, 1, zzzContaCaracteres(parTexto, " ")))
				' Tw is written before the q at 503 and never reset here, so this word spacing
				' stays in force for later text in the same page stream until another Tw replaces
				' it.
				zzzImprimeStream(glfTemporarioStream, zzzFormataDouble(glfLarguraString * glfUnidadeMedidaPadrao, 3) & " Tw")
				lfMargemAlinhamento = 2 * glfMargemCelula
		End Select


		If lfStream <> "" Then
			zzzImprimeStream(glfTemporarioStream, lfStream)
		End If

		' Inserir link
		If parURLLink <> "" Then
			' A link turns underlining on, and nothing in this method turns it back off.
			glfSublinhado = True
			zzzInsereLink(parMargemEsquerda + lfMargemAlinhamento, _
						  parMargemSuperior + 0.5 * parDistanciaEntreLinhas - 0.5 * glfTamanhoFonte, _
						  LarguraString(parTexto, glfNomeFonte, glfTamanhoFonte), _
						  glfTamanhoFonte, parTexto, parURLLink)
		End If

		' Imprimir linha de sublinhado
		Dim lfTextoSublinhador As String = ""
		If glfSublinhado Then
			lfTextoSublinhador = zzzSublinhado(True, parTexto, _
				parMargemEsquerda * glfUnidadeMedidaPadrao + lfMargemAlinhamento, _
				glfAlturaPagina(glfPaginaIndex - 1) - (parMargemSuperior * glfUnidadeMedidaPadrao + 0.5 * parDistanciaEntreLinhas * glfUnidadeMedidaPadrao + 0.3 * glfTamanhoFonte))
		End If

		' Set a cor do  Texto
		If glfCorTexto <> "" Then
			' q saves the graphics state so the text colour ends at the matching Q.
			zzzImprimeStream(glfTemporarioStream, "q " & glfCorTexto & " ")
		End If
		If glfSublinhado Then zzzImprimeStream(glfTemporarioStream, lfTextoSublinhador)

		' Imprimir texto
		zzzImprimeStream(glfTemporarioStream, "BT")
		' The font resource is /F plus the 1-based position of glfNomeFonte in glfFonte. An empty
		' name uses /F1, and a name not found leaves the number at 0.
		zzzImprimeStream(glfTemporarioStream, "/F" & CStr(lfFontePDF) & " " & glfTamanhoFonte & " Tf")

		zzzImprimeStream(glfTemporarioStream, zzzFormataDouble(parMargemEsquerda * glfUnidadeMedidaPadrao + lfMargemAlinhamento, 2) & " " _
			& zzzFormataDouble(glfAlturaPagina(glfPaginaIndex - 1) - (parMargemSuperior * glfUnidadeMedidaPadrao + 0.5 * parDistanciaEntreLinhas * glfUnidadeMedidaPadrao + 0.3 * glfTamanhoFonte), 2) & " Td")

		zzzImprimeStream(glfTemporarioStream, "(" & lfTextoCelula & ") Tj")

		If glfCorTexto <> "" Then
			zzzImprimeStream(glfTemporarioStream, "ET")
			zzzImprimeStream(glfTemporarioStream, "Q")
		Else
			zzzImprimeStream(glfTemporarioStream, "ET")
		End If

		' Criar link
		glfLink = parTexto
		' glfTipoLink is "CELL" only for the length of this call and is cleared right after.
		glfTipoLink = "CELL"
		zzzConfiguraLink(parURLLink, "CELL", parMargemEsquerda, parMargemSuperior)
		glfTipoLink = ""

		'retornar valores
		glfXCorrente = parMargemEsquerda + parLargura
		glfYCorrente = parMargemSuperior + parDistanciaEntreLinhas
	End Sub

	Private Sub zzzImprimeLinha(ByVal parTexto As String)
		' Imprimir a linha dentro do PDF

		' Adicionar o tamanhao à totalização
		glfTotalCaracteres = glfTotalCaracteres + VBLibrary.VB6Methods.Len6(parTexto)

		glfArquivoPDF.Write(parTexto)
	End Sub

	''' <summary>
	''' The offset is recorded with the object's length before its text is written.
	''' </summary>
	Private Sub zzzImprimeObjeto(ByVal parObjeto As String)
		' Imprimir um objeto no documento
		' Adicionar offset e setar tamano do objeto
		zzzAdicionaOffSet(VBLibrary.VB6Methods.Len6(parObjeto))

		' Imprimir objeto
		zzzImprimeLinha(parObjeto)
	End Sub

	Private Sub zzzImprimeStream(ByRef parStream As String, ByVal parConteudo As String)
		' Every fragment ends with LF, so each call adds a separate line to the page stream.
		parStream = parStream & parConteudo & vbLf
	End Sub

	''' <summary>
	''' Linear search that returns the first match, so a duplicate entry further on is never found.
	''' </summary>
	Private Function zzzIndexChar(ByVal parChar As String) As Short
		' Retorna a posicao de um caracter no array
		Dim lfIndice As Short
		' Only the first 103 entries are searched. Not found returns -1, which the caller uses
		' directly as an array index.
		For lfIndice = 0 To 102
			If glfArrayIndexChar(lfIndice) = parChar Then
				zzzIndexChar = lfIndice
				Exit Function
			End If
		Next
		zzzIndexChar = -1
	End Function

	Private Function zzzIndexCharRegular(ByVal parChar As String) As Short
		' Retorna a posicao de um caracter no array
		Dim lfIndice As Short
		' Only the first 100 entries of the same table are searched. Not found returns -1.
		For lfIndice = 0 To 99
			If glfArrayIndexChar(lfIndice) = parChar Then
				zzzIndexCharRegular = lfIndice
				Exit Function
			End If
		Next
		zzzIndexCharRegular = -1
	End Function

End Class
