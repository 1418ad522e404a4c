' Private helpers of a document-formatting controller: they build a LibreOffice report from
' line-coded text, store a formatted document and its field list in the database, and update the
' tree of documents during conversion and import. A conversion first runs zzzPreparaConversao,
' which marks the node and picks a temporary path. It then runs zzzGravaDocumentoConversao, which
' puts zzzGravaDadosDocumento and the file upload in one transaction and marks the node done only
' after the commit. zzzImportaDocumento shares its parQuestionar and parResposta flags with the
' caller, so one answer can cover a series of imports. The tree, button bar and message label are
' the shared state that zzzLimpaForm resets.
Imports System.Drawing
Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports PrilaLio

Partial Public Class clrFormatacaoDocumento
	Inherits SUControlador

	''' <summary>
	''' UI wrappers shared by the helpers below; zzzLimpaForm resets all four, and the conversion
	''' helpers change single nodes of tvwDocumentos.
	''' </summary>
	Public WithEvents tvwDocumentos As ISUTreeView
	Public WithEvents picBotoesOpenOffice As ISUPictureBox
	Public WithEvents sbbButtonBar As ISUButtonBar
	Public WithEvents panMensagem As ISULabel

	''' <summary>
	''' Opens a LibreOffice document and writes a framed title, a timestamp line and then each line
	''' of parConteudo. Each line is coded by its first character, and the rest of the line is the
	''' text. Errors go to supTrataErro, and the routine returns without the closing banner.
	''' </summary>
	Private Sub zzzGeraDocumentoOpenOffice(ByRef parOpenOffice As typOpenOffice, ByVal parConteudo As String, ByVal parTitulo As String)

		Dim locSessao As Object
		Dim locTexto As Object
		Dim locCursorView As Object
		Dim locCursorInsert As Object
		Dim locTabelaTitulo As Object

		Dim locLinArr() As String

		Dim locI As Short
		Dim locPosicao As Short

		Dim locTexto2 As String = ""
		Dim locTipoLinha As String = ""

		Try
			locLinArr = VB6Methods.Split6(parConteudo, vbLf, -1, CompareMethod.Binary)

			locSessao = modSUFDLIB.supAbreDocumentoOpenOffice(parOpenOffice, "", "", True, False, False)
			locTexto = locSessao.GetText()
			locCursorInsert = locTexto.createTextCursor
			' Character properties set on the insert cursor stay on it and apply to every later
			' insertString made through it, until a branch below changes them.
			locCursorInsert.CharHeight = "12"

			locTabelaTitulo = modSUFDLIB.supCriaTabelaOpenOffice(locSessao, locCursorInsert, 1, 1, True)
			locTabelaTitulo.GetRows().getByIndex(0).BackColor = &HFFFFA0
			locCursorView = locTabelaTitulo.getCellByName("A1").createTextCursor
			' The value 3 is the UNO ParagraphAdjust CENTER value, so the banner text is centered
			' in its one-cell table.
			locCursorView.paraAdjust = 3
			locCursorView.CharFontName = "Times New Roman"
			locCursorView.CharHeight = "18"
			locCursorView.CharWeight = 150
			locCursorView.String = "Formatação de Documentos no LibreOffice" & VB.Chr(10) & parTitulo

			locCursorInsert.paraAdjust = 3

			'Esta verificação do caracter percentual foi retirada por não ser mais usada nos documentação do SEI
			'Modificado para o insert de tabulação apos o termino de uma linha e iniciio de outra.

			locTexto.insertString(locCursorInsert, "GOVBR - " & Today & " às " & TimeOfDay, False)
			' Control character 0 is a UNO paragraph break; two of them leave an empty paragraph
			' between the timestamp and the body.
			locTexto.insertControlCharacter(locCursorInsert, 0, False)
			locTexto.insertControlCharacter(locCursorInsert, 0, False)

			For locI = 1 To VB6ArrayMethods.UBound6(locLinArr, 1)
				locTexto2 = Mid(locLinArr(locI), 2)
				locTipoLinha = Left(locLinArr(locI), 1)

				' Only the codes A to D produce output; a line with any other first character, or
				' an empty line, is skipped without error.
				Select Case locTipoLinha
					Case "A"
						' An "A" line becomes its own one-cell grey heading table, 14 point and
						' bold; the insert cursor's own formatting is left unchanged.
						locTabelaTitulo = modSUFDLIB.supCriaTabelaOpenOffice(locSessao, locCursorInsert, 1, 1, True)
						locTabelaTitulo.GetRows().getByIndex(0).BackColor = &HC0C0C0
						locCursorView = locTabelaTitulo.getCellByName("A1").createTextCursor
						locCursorView.CharFontName = "Times New Roman"
						locCursorView.CharHeight = "14"
						locCursorView.CharWeight = 150
						locCursorView.String = locTexto2

					Case "B", "C", "D"
						' SEI-0534-2018 O tamanho da fonte do parágrafo foi criado
						locTexto.insertControlCharacter(locCursorInsert, 0, False)

						' Only "B" sets a font name, so "C" and "D" lines keep whatever font the
						' insert cursor already carries, for example Courier New after any earlier
						' "B" line.
						If locTipoLinha = "B" Then
							'parágrafo
							locCursorInsert.CharFontName = "Courier New"
							locCursorInsert.CharHeight = "12"
							locCursorInsert.CharWeight = 150
						ElseIf locTipoLinha = "C" Then
							' tabela com formatação
							locCursorInsert.CharHeight = "12"
							locCursorInsert.CharWeight = 150
						Else
							locCursorInsert.CharHeight = "12"
							locCursorInsert.CharWeight = 150
						End If
						' An "@" splits the text into a tab-framed label and a value. For example,
						' "Nome@João" gives position 5, so the label is the first 4 characters and
						' the value is the last 9 − 5 = 4 characters.
						locPosicao = InStr(locTexto2, "@")

						If locPosicao = 0 Then
							locTexto.insertString(locCursorInsert, locTexto2, False)
						Else
							locTexto.insertString(locCursorInsert, vbTab & Left(locTexto2, locPosicao - 1) & vbTab, False)
							locTexto.insertString(locCursorInsert, Right(locTexto2, VB6Methods.Len6(locTexto2) - locPosicao), False)
						End If
				End Select
			Next

			' A closing yellow banner is added only when every line was handled without an
			' exception.
			locTabelaTitulo = modSUFDLIB.supCriaTabelaOpenOffice(locSessao, locCursorInsert, 1, 1, True)
			locTabelaTitulo.GetRows().getByIndex(0).BackColor = &HFFFFA0
			locCursorView = locTabelaTitulo.getCellByName("A1").createTextCursor
			locCursorView.paraAdjust = 3
			locCursorView.CharHeight = "16"
			locCursorView.String = "Fim do Relatório"

			locCursorInsert = Nothing
			locSessao = Nothing
			locTabelaTitulo = Nothing
			locTexto = Nothing
		Catch excecao As Exception
			If supTrataErro(Err, "") Then Stop
		End Try
	End Sub

	''' <summary>
	''' Replaces the stored field rows of one document with the rows parsed from parCampo, then
	''' updates the document header. It returns False at the first failed delete, insert or update
	''' and leaves the transaction to the caller.
	''' </summary>
	Private Function zzzGravaDadosDocumento(ByVal parTipo As Short, ByVal parNumero As Short, ByVal parSequencia As Short, ByVal parFormatador As Short, ByVal parCampo As String) As Boolean

		Dim locContainer As clsContainer
		Dim locListaContainer As New List(Of String)
		Dim locCamposTotais As Integer
		Dim locI As Integer

		Dim locLinha As String
		Dim locLinhaPcr As String

		If Not xxxApaga_FD_FormataDocumentoCampoQuery(parTipo, parNumero, parSequencia) Then
			zzzGravaDadosDocumento = False
			Exit Function
		End If

		locLinha = zzzRetornaLinhaString(parCampo)

		locContainer = New clsContainer
		locContainer.Fields("cdTipoDocumento").AsInteger = parTipo
		locContainer.Fields("nrDocumento").AsInteger = parNumero
		locContainer.Fields("nrSequencia").AsInteger = parSequencia

		' The loop can only end because zzzRetornaLinhaString shortens parCampo on each call; the
		' container is reused, so every field is overwritten on each pass.
		Do While parCampo <> ""
			' Tirou a possibilidade da 2. opção formatar digitando o texto manualmente
			locLinhaPcr = zzzRetornaLinhaString(parCampo)

			' A "Dig" line carries a question after "|". For "Dig0012_0003|[Nome]", formatter 1
			' takes "[Nome]" and strips one character at each end to get "Nome", while formatters
			' 2 and 3 keep "[Nome]". The key then becomes "Dig0012_0003".
			If supTextoIguais(Left(locLinhaPcr, 3), "Dig") Then
				'se começar com a string @Dig - se não pode ser um número (numero garantido pela Query) é pergunta da segunda opção
				Select Case parFormatador
					Case 1
						locLinha = Right(locLinhaPcr, VB6Methods.Len6(locLinhaPcr) - InStr(locLinhaPcr, "|"))
						locLinha = Mid(locLinha, 2, VB6Methods.Len6(locLinha) - 2)
					Case 2, 3
						locLinha = Mid(locLinhaPcr, InStr(locLinhaPcr, "|") + 1)
					Case Else
				End Select

				locLinhaPcr = Left(locLinhaPcr, InStr(locLinhaPcr, "|") - 1)
			Else
				' A line that does not start with "Dig" is stored with a single space as its
				' question.
				locLinha = " "
			End If

			' Fixed positions: characters 4 to 7 give the query number and 9 to 12 give the field
			' number, so "Dig0012_0003" stores 12 and 3. A non-numeric slice makes CInt throw, and
			' this function does not catch it.
			locContainer.Fields("nrQuery").AsInteger = CInt(Mid(locLinhaPcr, 4, 4))
			locContainer.Fields("nrCampo").AsInteger = CInt(Mid(locLinhaPcr, 9, 4))
			locContainer.Fields("nmCampoWord").AsString = locLinhaPcr
			locContainer.Fields("dsPergunta").AsString = locLinha

			If Not xxxInsere_FD_FormataDocumentoCampoQuery(locContainer) Then
				zzzGravaDadosDocumento = False
				Exit Function
			End If

			'Gravação da lista das QUERYS utilizadas
			For locI = 0 To locListaContainer.Count - 1
				If locListaContainer.Item(locI) = Mid(locLinhaPcr, 4, 4) Then
					Exit For
				End If
			Next locI

			' locI only equals Count when the search found no match, so each 4-character query
			' code is listed once, in order of first use.
			If locListaContainer.Count = locI Then
				locListaContainer.Add(Mid(locLinhaPcr, 4, 4))
			End If

			locCamposTotais = locCamposTotais + 1
		Loop

		locLinha = " " ' Foi criada para que possa ser colocado um valor em branco

		For locI = 0 To locListaContainer.Count - 1
			' Query codes pass through CInt, so "0012" is written as "<12>"; the string starts
			' with a space even when no query is listed.
			locLinha = locLinha & "<" & CInt(locListaContainer(locI)) & ">"
		Next

		locContainer = New clsContainer

		locContainer.Fields("nrVersaoDocumento").AsInteger = 1
		locContainer.Fields("inTipoFormatacao").AsInteger = parFormatador
		locContainer.Fields("dsQuerysUtilizadas").AsString = locLinha
		locContainer.Fields("nrTotalCampos").AsInteger = locCamposTotais
		locContainer.Fields("nrVersaoModeloPadrao").AsString = "2005.01.01"
		' Builds the stored date by putting characters 4 to 6 of the literal before characters 1
		' to 3, followed by its 4-character year.
		locContainer.Fields("dtAtualizacaoModeloPadrao").AsString = Mid("02/05/2005", 4, 3) & Mid("02/05/2005", 1, 3) & Mid("02/05/2005", 7, 4)
		locContainer.Fields("nrVersaoFormatador").AsString = ""

		If Not xxxAltera_FD_FormataDocumento2(parTipo, parNumero, parSequencia, locContainer) Then
			zzzGravaDadosDocumento = False
			Exit Function
		End If

		zzzGravaDadosDocumento = True
		Exit Function

	End Function

	''' <summary>
	''' Saves one converted document in one transaction. Any failure rolls back and sets locFalhou;
	''' success commits, unchecks the node, colours it dark green and increments locContador.
	''' </summary>
	Private Function zzzGravaDocumentoConversao(ByRef locNode As VB6Node, ByRef locContador As Integer, ByRef locCaminho As String, ByRef locFalhou As Boolean, ByVal locTipo As Short, ByVal locNumero As Short, ByVal locSequencia As Short, ByVal FORMATADOR_DESTINO As Short, ByRef locCampo As String) As Boolean
		' Ao ser salvo no Banco é necessário que o caminho seja alterado caso esteja indo para word

		supBeginTrans()

		If FORMATADOR_DESTINO = 2 Then
			' Replace changes every "tmp" in the whole path, not only the extension.
			locCaminho = Replace(locCaminho, "tmp", "htm", 1, -1, CompareMethod.Binary)
		End If

		' Gravação das querys utilizadas nos containers
		If Not zzzGravaDadosDocumento(locTipo, locNumero, locSequencia, FORMATADOR_DESTINO, locCampo) Then
			Call supRollback()
			locFalhou = True
			zzzGravaDocumentoConversao = False
			Exit Function
		End If

		If Not modSUFDLIB.supGravaDocumentoBanco(locCaminho, locTipo, locNumero, locSequencia, FORMATADOR_DESTINO) Then
			Call supRollback()
			locFalhou = True
			zzzGravaDocumentoConversao = False
			Exit Function
		Else
			Call supCommitTrans()

			locNode.Checked = False
			locNode.ForeColor = Color.DarkGreen
			locContador = locContador + 1
			zzzGravaDocumentoConversao = True
			Exit Function
		End If

	End Function

	''' <summary>
	''' Uploads the file at parCaminho. If a record for this formatter already exists, it asks
	''' before replacing it, unless an earlier answer in the series is reused.
	''' </summary>
	Private Function zzzImportaDocumento(ByVal parTipo As Short, ByVal parNumero As Short, ByVal parSequencia As Short, ByVal parFormatador As Short, ByVal parCaminho As String, ByVal parSerie As Boolean, ByRef parQuestionar As Boolean, ByRef parResposta As Short) As Boolean

		Try
			If xxxExiste_FD_FormataArquivo(parTipo, parNumero, parSequencia, parFormatador) Then
				' Caso este tipo de formatador já estejar gravado no banco
				If parQuestionar Then
					parResposta = supFMsgBox("Já existe um documento salvo no banco de dados. " & _
											 "Deseja substitui-lo? A operação não poderá ser revertida.", vbYesNo + vbDefaultButton2 + vbQuestion, 0)

					If parSerie Then
						' Answering Yes sets parQuestionar to False, so the caller's later calls
						' skip both prompts and reuse this parResposta. No is the default button
						' for both prompts.
						parQuestionar = (supFMsgBox("Deseja executar a mesma ação para todos os casos posteriores?", vbYesNo + vbDefaultButton2 + vbQuestion, 0) = vbNo)
					End If
				End If

				' With no question asked, the stored parResposta decides; vbNo leaves the
				' existing record in place.
				If parResposta = vbNo Then
					zzzImportaDocumento = False
					Exit Function
				End If
			End If

			zzzImportaDocumento = modSUFDLIB.supGravaDocumentoBanco(parCaminho, parTipo, parNumero, parSequencia, parFormatador)
		Catch excecao As Exception
			If supTrataErro(Err, "") Then Stop
			zzzImportaDocumento = False
		End Try
	End Function

	''' <summary>
	''' Reloads the document tree and returns the form to its idle state, with no node expanded and
	''' every action that needs a selection disabled.
	''' </summary>
	Private Sub zzzLimpaForm()

		Dim locI As Short

		Try
			Call zzzCarregaDocumentos()

			If tvwDocumentos.Nodes.Count > 0 AndAlso supAmbienteDesktop() Then
				' Nodes are indexed from 1 here, so this scrolls the first document into view.
				tvwDocumentos.Nodes(1).EnsureVisible()
			End If

			sbbButtonBar.Buttons("Formata").Enabled = False
			sbbButtonBar.Buttons("Copia").Enabled = False
			sbbButtonBar.Buttons("Propriedades").Enabled = False
			sbbButtonBar.Buttons("Exclui").Enabled = False
			panMensagem.Caption = ""

			For locI = 1 To tvwDocumentos.Nodes.Count
				tvwDocumentos.Nodes(locI).Expanded = False
			Next

			' Runs the click handler so that the selection-dependent state is refreshed against
			' the reloaded tree.
			Call tvwDocumentos_Click()

			Call zzzAlternaApresentacaoFormulario(False)

			' Libera visibilidade da barra de botões do open office
			Call modSUFDLIB.supFechaBarraFormatador(picBotoesOpenOffice, 0)
		Catch excecao As Exception
			If supTrataErro(Err, "") Then Stop
		End Try
	End Sub

	''' <summary>
	''' Sets up the ByRef outputs for one conversion. It picks a temporary file name, saves the
	''' node's original caption in locText so the caller can restore it, and clears locCampo.
	''' </summary>
	Private Sub zzzPreparaConversao(ByRef locNode As VB6Node, ByVal locPrefixoOpen As String, ByRef locCaminho As String, ByRef locCampo As String, ByRef locText As String)

		locCaminho = supGeraNomeTemporario(locPrefixoOpen, 5)
		locText = locNode.Text
		locCampo = ""

		If supAmbienteDesktop() Then
			locNode.EnsureVisible()
		End If

		' The "(Convertendo) " prefix and bold font show which node is in progress.
		locNode.Text = "(Convertendo) " & locNode.Text
		locNode.Bold = True
	End Sub

	''' <summary>
	''' Disables the close button only when the foreground window's title contains glfNmArquivo,
	''' which is the editor window holding the current file.
	''' </summary>
	Private Sub zzzPreparaEdicao()

		Dim locHandle As Integer

		' Caso ja exista algum arquivo o nome abre em edicao no modo somente leitura
		locHandle = GetForegroundWindow()

		If InStr(zzzRetornaTituloJanela(locHandle), glfNmArquivo) > 0 Then
			' desabilita o botão X da janela
			zzzDesabilitaBotaoFechar(locHandle)
		End If
	End Sub

End Class
