Imports PrilaLio
Imports VBLibrary

Partial Public Class clrAutorizacaoTemporaria
	Inherits SUControlador

	Private Sub zzzAlteraSelecao(ByVal parSeleciona As Boolean)

		' executar seleção de todos os itens
		Try

			' marcar todos os itens
			glfPermissoes.ForEach(Sub(x) x.idMarcado = parSeleciona)

			' redesenhar o componente
			trgPermissoes.Refresh(0)

			' ativar opções se for o caso
			sbbButtonBar.Buttons("Exclui").Enabled = parSeleciona
			sbbButtonBar.Buttons("Imprime").Enabled = parSeleciona

		Catch ex As Exception
			If supTrataErro(Err, "") Then Stop
		End Try

	End Sub
	Private Sub zzzAutorizacoesTemporariasDefinidas()

		' declara variáveis
		Dim objConsulta As New clsContainer

		Try

			' inicializar itens marcados para predefinição 
			glfMarcarTodos = False

			' definir lista de permissões definidas
			glfPermissoes.Clear()

			' limpar grid
			trgPermissoes.Clear()

			' recuperar autorizações temporárias cadastradas
			If Not xxxConsulta_AutorizacaoTemporaria_Por_Autorizador(glbCdUsuario, objConsulta) Then Exit Sub

			' montar classe com as autorizações referidas e popular trgPermissoes
			Do While Not objConsulta.EOF
				Dim objPermissao As New clsPermissoes
				objPermissao.cdAutorizacao = objConsulta.FieldByName("cdAutorizacao").AsString
				objPermissao.dtInicial = If(InStr(objConsulta.FieldByName("dtInicial").AsString, ":") <> 0, VB6Methods.Format6(objConsulta.FieldByName("dtInicial").AsString, "DD/MM/YYYY HH:MM", 0, 0), VB6Methods.Format6(objConsulta.FieldByName("dtInicial").AsString, "DD/MM/YYYY", 0, 0))
				objPermissao.dtFinal = If(InStr(objConsulta.FieldByName("dtFinal").AsString, ":") <> 0, VB6Methods.Format6(objConsulta.FieldByName("dtFinal").AsString, "DD/MM/YYYY HH:MM", 0, 0), VB6Methods.Format6(objConsulta.FieldByName("dtFinal").AsString, "DD/MM/YYYY", 0, 0))
				objPermissao.nmUsuario = objConsulta.FieldByName("NmUsuario").AsString
				glfPermissoes.Add(objPermissao)

				' próximo registro
				objConsulta.MoveNext()
			Loop

			' definir quantidade de registros e redesenhar grid
			trgPermissoes.Rows = glfPermissoes.Count
			trgPermissoes.Refresh(0)

		Catch ex As Exception
			If supTrataErro(Err, "") Then Stop
		End Try

	End Sub
	Private Sub zzzDefineRelatorio()

		' criar array de colunas
		ReDim glbColunas(0)

		' criar parâmetros com valores das colunas
		With glbNovoParametrosRelatorio

			.cdRelatorio = 0
			.dsCabecalhoLinha1 = ""
			.dsCabecalhoLinha2 = ""
			.dsFonteCabecalhoLinha1 = "Roman 20cpi"
			.dsFonteCabecalhoLinha2 = "Roman 20cpi"
			.dsFonteDados = "Roman 20cpi"
			.dsFonteDoTitulo = "Roman 20cpi"
			.dsNomeArquivo = "Autori@@@.rel"
			.dsTextoFinal = ""
			.dsTitulo = "<@NmCliente                                               @>                                                           Página: " & ChrW(14) & "PPPP"
			.inAlinhaCabecalhoLinha1 = 0
			.inAlinhaCabecalhoLinha2 = 0
			.inAlinhaTitulo = 0
			.inGrade = "N"
			.inImprimeRodape = -1
			.inSaidaCriptografada = -1
			.inSaidaRelatorio = 2							'impressora
			.inTrueGrid = "N"
			.nmRelatorio = "Autorização temporária"
			.nrColunasLinha = 0
			.nrLinasPorPagina = 0
			.nrLinhaAposTitulo = 0
			.nrLinhasAposCabecalhoLinha1 = 1
			.nrLinhasAposCabecalhoLinha2 = 0
			.nrTamanhoFonteCabecalhoLinha1 = 10
			.nrTamanhoFonteCabecalhoLinha2 = 10
			.nrTamanhoFonteDados = 10
			.nrTamanhoFonteTitulo = 10
			.nrTamanhoLinha = 0
			.nrCopias = 1
			.tmPapel = 0

		End With

	End Sub
	Private Sub zzzExecutaSelecao(ByVal parNode As Object, ByVal parChecked As Boolean)

		' executar seleção de todos os itens
		Try

			' começar pelo primeiro filho
			Dim objNode As Object = parNode.Child

			' ajustar imagem
			Do
				If objNode.Children = 0 Then
					If parChecked Then
						If objNode.Image = 12 Then
							objNode.Image = 11
						ElseIf objNode.Image = 10 Then
							objNode.Image = 9
						ElseIf objNode.Image = 8 Then
							objNode.Image = 7
						End If
					Else
						If objNode.Image = 11 Then
							objNode.Image = 12
						ElseIf objNode.Image = 9 Then
							objNode.Image = 10
						ElseIf objNode.Image = 7 Then
							objNode.Image = 8
						End If

					End If
				Else
					' propagar para o filho
					zzzExecutaSelecao(objNode, parChecked)
				End If
				If objNode.Next Is Nothing Then Exit Do
				objNode = objNode.Next
			Loop

		Catch ex As Exception
			If supTrataErro(Err, "") Then Stop
		End Try

	End Sub
	Private Sub zzzIncluiResumoPermissoes(ByVal parNode As Object)

		' declarar varieis
		Static strResultado As String
		Static intTipoPermissao As Integer
		Static glfPermissoesUsuarioAnterior As String

		Try

			' definir variáveis
			Dim objPermissoesUsuario As Object

			If Not glfPrimeiraVez Then

				' limpar máscara resultado
				mskResultadoSelecao.Clear()
				glfAutorizacaoUsuario.DeleteAll()

				' definir objeto como raiz
				objPermissoesUsuario = tvwPermissoes.Nodes(1)

				' inicializar controle
				glfPrimeiraVez = True
				intTipoPermissao = -1

			Else
				objPermissoesUsuario = parNode
				glfPermissoesUsuarioAnterior = ""
			End If

			' verificar se existe filho do nó
			Do While Not objPermissoesUsuario Is Nothing

				' definir qual o usuário está sendo passado
				If objPermissoesUsuario.Tag <> "" Then
					glfPermissoesUsuarioAnterior = objPermissoesUsuario.Tag
				End If

				' executar procedimento para o filho
				If objPermissoesUsuario.Children > 0 Then
					zzzIncluiResumoPermissoes(objPermissoesUsuario.Child)
				End If

				' definir qual o usuário está sendo verificado
				If objPermissoesUsuario.Image = 11 Then
					If intTipoPermissao = -1 Then
						intTipoPermissao = 0
					End If
					intTipoPermissao = intTipoPermissao + 1
				ElseIf objPermissoesUsuario.Image = 7 Then
					If intTipoPermissao = -1 Then
						intTipoPermissao = 0
					End If
					intTipoPermissao = intTipoPermissao + 2
				ElseIf objPermissoesUsuario.Image = 9 Then
					If intTipoPermissao = -1 Then
						intTipoPermissao = 0
					End If
					intTipoPermissao = intTipoPermissao + 4
				ElseIf Not (objPermissoesUsuario.Image = 10 And intTipoPermissao >= 0) Then

					' incluir permissões do menu
					If intTipoPermissao >= 0 Then

						'incluir usuário na tela
						If InStr(mskResultadoSelecao.Text, "Usuário: " & zzzRetornaChave(2, glfPermissoesUsuarioAnterior) & " ") = 0 Then
							mskResultadoSelecao.Text = mskResultadoSelecao.Text & "Usuário: " & zzzRetornaChave(2, glfPermissoesUsuarioAnterior) & " " & vbCrLf
						End If

						' definir o tipo de permissão
						If intTipoPermissao = 1 Then
							strResultado = "Entrada"
						ElseIf intTipoPermissao = 2 Then
							strResultado = "Gravação"
						ElseIf intTipoPermissao = 3 Then
							strResultado = "Entrada e Gravação"
						ElseIf intTipoPermissao = 4 Then
							strResultado = "Exclusão"
						ElseIf intTipoPermissao = 5 Then
							strResultado = "Entrada e Exclusão"
						ElseIf intTipoPermissao = 6 Then
							strResultado = "Exclusão e Gravação"
						ElseIf intTipoPermissao = 7 Then
							strResultado = "Entrada, Exclusão e Gravação"
						End If

						' incluir permissões do menu
						mskResultadoSelecao.Text = mskResultadoSelecao.Text & "     " & zzzRetornaChave(2, objPermissoesUsuario.Key) & " (" & strResultado & ")" & vbCrLf
						glfAutorizacaoUsuario.Insert()
						glfAutorizacaoUsuario.Fields("Codigo").AsInteger = Val(zzzRetornaChave(1, objPermissoesUsuario.Key))
						glfAutorizacaoUsuario.Fields("TipoPermissao").AsString = intTipoPermissao
						glfAutorizacaoUsuario.Fields("OpcaoMenu").AsString = zzzRetornaChave(2, objPermissoesUsuario.Key)
						glfAutorizacaoUsuario.Fields("NomeCompleto").AsString = zzzRetornaChave(1, objPermissoesUsuario.Tag)
						glfAutorizacaoUsuario.Fields("Nome").AsString = zzzRetornaChave(2, objPermissoesUsuario.Tag)

					End If

					' zerar a operação
					strResultado = ""
					intTipoPermissao = -1
				End If

				' próximo
				objPermissoesUsuario = objPermissoesUsuario.Next

			Loop

		Catch ex As Exception
			If supTrataErro(Err, "") Then Stop
		End Try

	End Sub
	Private Function zzzInsereNode(Optional ByVal parTipo As Short = 0, Optional ByVal parImage As Object = 0, Optional ByVal parExpandedImage As Short = 0, Optional ByVal parRelative As String = "", Optional ByVal parKey As String = "", Optional ByVal parText As String = "", Optional ByVal parExpanded As Boolean = False) As Boolean

		Try
			Dim objNode As Object
			If Trim(parRelative) = "" Then
				objNode = tvwPermissoes.Nodes.Add(, , parKey, parText, parImage)
			Else
				objNode = tvwPermissoes.Nodes.Add(parRelative, parTipo, parKey, parText, parImage)
			End If
			If supAmbienteDesktop() Then
				objNode.ExpandedImage = parExpandedImage
				objNode.Expanded = parExpanded
			End If
			Return True
		Catch ex As Exception
			If supTrataErro(Err, "") Then Stop
			Return False
		End Try

	End Function
	Private Sub zzzInsereSenhaAleatoria()

		' definir variáveis
		Dim strValor As String = ""
		Dim strNumero As String = ""
		Dim objGerador As New System.Security.Cryptography.RNGCryptoServiceProvider
		Dim arrByte(0) As Byte

		Try

			' loop ate que seja achada uma senha não existente para o autorizador
			Do
				strNumero = ""
				Do While VB6Methods.Len6(strNumero) < 10
					objGerador.GetBytes(arrByte)
					strValor = UCase(VB6VariantMethods.Chr6((arrByte(0) Mod 100) + 1))
					If InStr("ABCDEFGHIJLKMNOPQRSTUVXZWY0123456789", strValor) Then strNumero = strNumero + strValor
				Loop
			Loop While xxxExiste_AutorizacaoTemporaria_cdAutorizacao(strNumero, glbCdUsuario)

			' depois de achada senha, incluir no campo
			mskCodigoGerado.Text = Mid(strNumero, 1, 10)

		Catch ex As Exception
			If supTrataErro(Err, "") Then Stop
		End Try

	End Sub
	Private Sub zzzMontaTreeView(ByVal parCodigoAutorizacao As String)

		' declarar variáveis
		Dim objConsulta As New clsContainer
		Dim objConsultaUsuario As clsContainer
		Dim objConsultaUsuarioAutorizacao As clsContainer
		Dim objConsultaPermissoes As clsContainer
		Dim intMenu As Short
		Dim intUsuario As Short
		Dim strNodeUsuarioAtual As String = ""
		Dim strGravarAtual As String = ""
		Dim strExcluirAtual As String = ""
		Dim strEntrada As String = ""
		Dim strOpcaoAtualImpresso As String = ""
		Dim strnmUsuario As String = ""
		Dim strNomeUsuario As String = ""
		Dim strPermissao As String = ""
		Dim arrMenu() As typMenu

		Try

			' limpar treeview
			tvwPermissoes.Nodes.Clear()

			' montar hierarquia de menus
			Call glbHierarquiaMenus.RetornaEstruturaMenus(arrMenu, True)

			' incluir cabeçalho da treeview
			If Not zzzInsereNode(, 4, 3, , "Usuarios", "Usuários", True) Then Exit Sub

			' recuperar as permissões para o autorizador para incluidos na treeview
			If Not xxxConsulta_PermissaoGravacaoExclusao(glbCdUsuario, objConsulta) Then Exit Sub

			' carregar foma se for manutenção
			If Trim(parCodigoAutorizacao) <> "" Then
				Dim objConsultaAutorizacaoTemporaria As New clsContainer
				If Not xxxConsulta_AutorizacaoTemporaria(parCodigoAutorizacao, objConsultaAutorizacaoTemporaria) Then Exit Sub
				mskDataInicial.Text = VB6Methods.Format6(objConsultaAutorizacaoTemporaria.FieldByName("dtInicial").AsString, "DD/MM/YYYY", 0, 0)
				mskDataFinal.Text = VB6Methods.Format6(objConsultaAutorizacaoTemporaria.FieldByName("dtFinal").AsString, "DD/MM/YYYY", 0, 0)
				mskHoraInicial.Text = If(VB6Methods.Format6(objConsultaAutorizacaoTemporaria.FieldByName("dtInicial").AsString, "HH:MM", 0, 0) = "00:00", "", VB6Methods.Format6(objConsultaAutorizacaoTemporaria.FieldByName("dtInicial").AsString, "HH:MM", 0, 0))
				mskHoraFinal.Text = If(VB6Methods.Format6(objConsultaAutorizacaoTemporaria.FieldByName("dtFinal").AsString, "HH:MM", 0, 0) = "00:00", "", VB6Methods.Format6(objConsultaAutorizacaoTemporaria.FieldByName("dtFinal").AsString, "HH:MM", 0, 0))
				mskQuantidadeVezes.Text = objConsultaAutorizacaoTemporaria.FieldByName("nrVezesOriginal").AsInteger
				objConsultaAutorizacaoTemporaria = Nothing
			End If

			' degradar para o tipo de permissão
			Do While Not objConsulta.EOF

				' verificar se o menu tem restrição
				If objConsulta.FieldByName("TpPermissao").AsInteger = 1 Then

					' comparar opção
					For intMenu = 1 To VB6ArrayMethods.UBound6(arrMenu, 1)

						' verificar vicioso
						If arrMenu(intMenu).idMenu = objConsulta.FieldByName("chOpcao").AsString Then

							' recuperar usuário
							objConsultaUsuario = New clsContainer
							If Not xxxConsulta_Usuario(objConsulta.FieldByName("CdUsuario").AsInteger, objConsultaUsuario) Then Exit Sub

							' atribuir valores
							strnmUsuario = objConsultaUsuario.FieldByName("nmCompletoUsuario").AsString
							strNomeUsuario = objConsultaUsuario.FieldByName("NmUsuario").AsString
							intUsuario = objConsultaUsuario.FieldByName("CdUsuario").AsInteger
							strNodeUsuarioAtual = "|" & intUsuario & "|" & strnmUsuario & "|USUARIO|"
							objConsultaUsuario = Nothing

							' verificar se existe alguma permissão temporária para aquele usuário no menu
							objConsultaPermissoes = New clsContainer
							If Not xxxConsulta_PermissaoGravacaoExclusao_FJ_PermissaoNegada(glbCdUsuario, objConsulta.FieldByName("chOpcao").AsString, objConsultaPermissoes) Then Exit Sub
							strPermissao = ""

							' verificar se está em maunteção
							If Trim(parCodigoAutorizacao) <> "" Then

								' carrega necessidades para manutenção
								objConsultaUsuarioAutorizacao = New clsContainer
								If Not xxxConsulta_AutorizacaoTemporaria_Menu_Por_chOpcao(parCodigoAutorizacao, intUsuario, objConsulta.FieldByName("chOpcao").AsString, objConsultaUsuarioAutorizacao) Then Exit Sub

							End If

							' definir permissões já existentes
							If Not objConsultaPermissoes.EOF Then

								' verificar permissão de gravação
								If objConsultaPermissoes.FieldByName("inGravacaoNegada").AsString = "S" Or objConsultaPermissoes.FieldByName("inAutorizacaoGravacao").AsBoolean Then
									strPermissao = "|Gravar"
								End If

								' verificar permissão de exclusão
								If objConsultaPermissoes.FieldByName("inExclusaoNegada").AsString = "S" Or objConsultaPermissoes.FieldByName("inAutorizacaoExclusao").AsBoolean Then
									strPermissao = strPermissao & "|Excluir"
								End If

								' verificar permissão de entrada
								If objConsultaPermissoes.FieldByName("inAutorizacao").AsBoolean Or objConsultaPermissoes.FieldByName("TpPermissao").AsInteger = 1 Then
									strPermissao = strPermissao & "|Entrada|"
								End If

							End If
							objConsultaPermissoes = Nothing

							' incluir usuário e menu, a não ser que se possa autorizar e todas as permissões já existam
							If Not (objConsulta.FieldByName("inAutorizacao").AsBoolean And InStr(strPermissao, "Gravar") <> 0 And InStr(strPermissao, "Excluir") <> 0 And InStr(strPermissao, "Entrada") <> 0) Then

								' incluir usuário na treeview?
								If Not zzzNodeExiste(strNodeUsuarioAtual) Then
									If Not zzzInsereNode(4, 2, 1, "Usuarios", strNodeUsuarioAtual, strNomeUsuario, False) Then Exit Sub
								End If

								' incluir opção do menu
								strOpcaoAtualImpresso = "|" & intUsuario & "|" & arrMenu(intMenu).nmMenu & "|"
								strGravarAtual = "|" & intUsuario & "|" & arrMenu(intMenu).nmMenu & "|Gravar|"
								strExcluirAtual = "|" & intUsuario & "|" & arrMenu(intMenu).nmMenu & "|Excluir|"
								strEntrada = "|" & intUsuario & "|" & arrMenu(intMenu).nmMenu & "|Entrada|"

								If Not zzzInsereNode(4, 6, 5, strNodeUsuarioAtual, strOpcaoAtualImpresso, arrMenu(intMenu).nmMenu, False) Then Exit Sub

								' incluir tag
								tvwPermissoes.Nodes(tvwPermissoes.Nodes.Count).Tag = "|" & strnmUsuario & "|" & strNomeUsuario & "|"

							End If

							' incluir opções de gravação, exclusão ou autorização
							If objConsulta.FieldByName("inAutorizacaoGravacao").AsBoolean And InStr(strPermissao, "Gravar") = 0 Then
								If Not zzzInsereNode(4, 8, 0, strOpcaoAtualImpresso, strGravarAtual, "Gravação", False) Then Exit Sub
								tvwPermissoes.Nodes(tvwPermissoes.Nodes.Count).Tag = "|" & strnmUsuario & "|" & strNomeUsuario & "|"

								' verificar se o campo deve ficar checked
								If Not objConsultaUsuarioAutorizacao Is Nothing Then
									If Not objConsultaUsuarioAutorizacao.EOF Then
										If objConsultaUsuarioAutorizacao.FieldByName("CdUsuario").AsInteger = intUsuario And (objConsultaUsuarioAutorizacao.FieldByName("tpAutorizacao").AsInteger = 2 Or objConsultaUsuarioAutorizacao.FieldByName("tpAutorizacao").AsInteger = 3 Or objConsultaUsuarioAutorizacao.FieldByName("tpAutorizacao").AsInteger = 6 Or objConsultaUsuarioAutorizacao.FieldByName("tpAutorizacao").AsInteger = 6 Or objConsultaUsuarioAutorizacao.FieldByName("tpAutorizacao").AsInteger = 7) Then
											tvwPermissoes.Nodes(tvwPermissoes.Nodes.Count).Image = 7
										End If
									End If
								End If
							End If
							If objConsulta.FieldByName("inAutorizacaoExclusao").AsBoolean And InStr(strPermissao, "Excluir") = 0 Then
								If Not zzzInsereNode(4, 10, 0, strOpcaoAtualImpresso, strExcluirAtual, "Exclusão", False) Then Exit Sub
								tvwPermissoes.Nodes(tvwPermissoes.Nodes.Count).Tag = "|" & strnmUsuario & "|" & strNomeUsuario & "|"

								' verificar se o campo deve ficar checked
								If Not objConsultaUsuarioAutorizacao Is Nothing Then
									If Not objConsultaUsuarioAutorizacao.EOF Then
										If objConsultaUsuarioAutorizacao.FieldByName("CdUsuario").AsInteger = intUsuario And (objConsultaUsuarioAutorizacao.FieldByName("tpAutorizacao").AsInteger = 4 Or objConsultaUsuarioAutorizacao.FieldByName("tpAutorizacao").AsInteger = 5 Or objConsultaUsuarioAutorizacao.FieldByName("tpAutorizacao").AsInteger = 6 Or objConsultaUsuarioAutorizacao.FieldByName("tpAutorizacao").AsInteger = 7) Then
											tvwPermissoes.Nodes(tvwPermissoes.Nodes.Count).Image = 9
										End If
									End If
								End If
							End If
							If objConsulta.FieldByName("inAutorizacao").AsBoolean And InStr(strPermissao, "Entrada") = 0 Then
								If Not zzzInsereNode(4, 12, 0, strOpcaoAtualImpresso, strEntrada, "Entrada", False) Then Exit Sub
								tvwPermissoes.Nodes(tvwPermissoes.Nodes.Count).Tag = "|" & strnmUsuario & "|" & strNomeUsuario & "|"

								' verificar se o campo deve ficar checked
								If Not objConsultaUsuarioAutorizacao Is Nothing Then
									If Not objConsultaUsuarioAutorizacao.EOF Then
										If objConsultaUsuarioAutorizacao.FieldByName("CdUsuario").AsInteger = intUsuario And (objConsultaUsuarioAutorizacao.FieldByName("tpAutorizacao").AsInteger = 1 Or objConsultaUsuarioAutorizacao.FieldByName("tpAutorizacao").AsInteger = 3 Or objConsultaUsuarioAutorizacao.FieldByName("tpAutorizacao").AsInteger = 5 Or objConsultaUsuarioAutorizacao.FieldByName("tpAutorizacao").AsInteger = 7) Then
											tvwPermissoes.Nodes(tvwPermissoes.Nodes.Count).Image = 11
										End If
									End If
								End If
							End If
							Exit For
						End If
					Next
				End If

				' próximo menu
				objConsulta.MoveNext()
			Loop
			tvwPermissoes.Nodes(1).Selected = True
		Catch ex As Exception
			If supTrataErro(Err, "") Then Stop
		End Try

	End Sub
	Private Function zzzNodeExiste(ByVal parKey As String)

		On Error Resume Next
		parKey = tvwPermissoes.Nodes(parKey).Key
		zzzNodeExiste = (Err.Number = 0)

	End Function
	Private Function zzzRetornaChave(ByVal parIndex As Short, ByVal parString As String) As String

		Try

			' decompor string
			Dim arrayChaves() As String = VB6Methods.Split6(parString, "|", -1, CompareMethod.Binary)

			' verificar tamanho da array
			If parIndex <= VB6ArrayMethods.UBound6(arrayChaves, 1) Then
				Return arrayChaves(parIndex)
			Else
				Return ""
			End If

		Catch ex As Exception
			If supTrataErro(Err, "") Then Stop
		End Try

	End Function
	Private Function zzzRetornaIntegridade() As String

		' declarar variáveis
		Dim intItem As Short
		Dim intMenu As Short
		Dim strOrdenado As String = ""
		Dim arrSorted(,) As String
		Dim arrOrdenado() As String
		Dim strString As String = ""
		Dim strOpcaoEncontrada As String = ""
		Dim arrMenu() As typMenu

		Try

			' recupera a hierarquia de menus
			Call glbHierarquiaMenus.RetornaEstruturaMenus(arrMenu, True)

			' criar string com permissões atribuidas para o usuário
			For intItem = 1 To glfAutorizacaoUsuario.Count

				' ir para o item
				glfAutorizacaoUsuario.Index = intItem

				' montar código menos número de vezes e data final
				strString = strString & glfAutorizacaoUsuario.Fields("Codigo").AsInteger

				' recuperar o menu
				For intMenu = 1 To VB6ArrayMethods.UBound6(arrMenu, 1)

					' verificar menu
					If glfAutorizacaoUsuario.Fields("OpcaoMenu").AsString = arrMenu(intMenu).nmMenu Then
						strOpcaoEncontrada = arrMenu(intMenu).idMenu
						Exit For
					End If

				Next

				' adicionar menu
				strString = strString & strOpcaoEncontrada

				' adicionar tipo de autorização
				strString = strString & glfAutorizacaoUsuario.Fields("TipoPermissao").AsString

				' adicionar usuário que vai receber a permissão
				strString = strString & glfAutorizacaoUsuario.Fields("NomeCompleto").AsString
				strString = strString & glfAutorizacaoUsuario.Fields("Nome").AsString

			Next

			' verificar data Inicial
			strString = strString & mskDataInicial.Text

			' verificar data Final
			strString = strString & mskDataFinal.Text

			' verificar existencia de horários
			strString = strString & If(mskHoraInicial.Text <> "", Mid(mskHoraInicial.Text, 1, 2) & ":" & Mid(mskHoraInicial.Text, 3, 2), "00:00")

			' verificar existencia de horários
			strString = strString & If(mskHoraFinal.Text <> "", Mid(mskHoraFinal.Text, 1, 2) & ":" & Mid(mskHoraFinal.Text, 3, 2), "00:00")

			' verificar número de vezes admitido 
			strString = strString & mskQuantidadeVezes.Text

			' adicionar o código do autorizador
			strString = strString & glbCdUsuario

			' acrescentar o nome da licença
			strString = strString & mskCodigoGerado.Text

			' remover espaços do texto codificado
			strString = Replace(strString, " ", "")

			' converter o texto para maiúsculas
			strString = VB6Methods.StrConv6(strString, VBA.VbStrConv.vbUpperCase, 0)

			' recuperar valor temporário para ser ordenado
			strOrdenado = ""
			For intItem = 1 To VB6Methods.Len6(strString)
				strOrdenado = strOrdenado & Mid(strString, intItem, 1) & If(intItem < VB6Methods.Len6(strString), ",", "")
			Next

			' converter para matriz
			arrOrdenado = VB6Methods.Split6(strOrdenado, ",", -1, CompareMethod.Binary)

			' criar uma matriz de duas linhas e 1 coluna adicioanal
			ReDim arrSorted(1, VB6ArrayMethods.UBound6(arrOrdenado, 1) + 1)

			' carregar primeira linha com os valores de array ordenado
			For intItem = 0 To VB6ArrayMethods.UBound6(arrOrdenado, 1)
				arrSorted(1, intItem + 1) = arrOrdenado(intItem)
			Next

			' retornar valor de string ordenado por bolha
			Return glbGenericas.OrdenaMatrizMetodoBolha(arrSorted)

		Catch ex As Exception
			If supTrataErro(Err, "") Then Stop
		End Try

	End Function

End Class
