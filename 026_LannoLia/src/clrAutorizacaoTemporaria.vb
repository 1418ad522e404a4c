Imports PrilaLio
Imports VBLibrary

Partial Public Class clrAutorizacaoTemporaria
	Inherits SUControlador

	Private glfClicouBotaoDireito As Boolean
	Private glfPrimeiraVez As Boolean
	Private glfAutorizacaoUsuario As clsContainer
	Private glfPermissoes As New List(Of clsPermissoes)
	Private glfMarcarTodos As Boolean

	Public Sub New(ByVal parForm As ISUForm)
		MyBase.New(parForm)
	End Sub

	Public Sub cmdWDuplicaAutorizacao_Click()

		' obrigar a escolha de uma autorização para efetuar a duplicação
		If trgPermissoes.RowIndex = 0 Then
			supSMsgBox("Selecione o registro que deseja duplicar", vbOKOnly)
		Else

			Call mnuDuplicaAutorizacao_Click()

		End If

	End Sub
	Public Sub Form_Load()

		Try

			' definir o container usado na criação das permissões temporárias
			glfAutorizacaoUsuario = New clsContainer
			glfAutorizacaoUsuario.AddField("Codigo", enuContainerDataType.enuLong)
			glfAutorizacaoUsuario.AddField("NomeCompleto", enuContainerDataType.enuString)
			glfAutorizacaoUsuario.AddField("Nome", enuContainerDataType.enuString)
			glfAutorizacaoUsuario.AddField("OpcaoMenu", enuContainerDataType.enuString)
			glfAutorizacaoUsuario.AddField("TipoPermissao", enuContainerDataType.enuString)

			' centralizar o form e atribuir o ícone
			supCentralizaForm(Form)
			supAtribuiIcone(Form)

			' inicializar controles
			tabPrincipal.Tab = 0
			mskNomeAutorizador.Text = xxxRetorna_Usuario_nmUsuario(glbCdUsuario)

			' montar treeview
			zzzMontaTreeView("")

			' definir autorizações temporárias existentes
			zzzAutorizacoesTemporariasDefinidas()

			' incluir uma senha aleatória
			zzzInsereSenhaAleatoria()

			' limpar form
			supLimpaForm(Form)

		Catch ex As Exception
			If supTrataErro(Err, "") Then Stop
		End Try

	End Sub
	Public Sub mnuDuplicaAutorizacao_Click()

		Try

			' recupera as pernissões de uma permissão já existente
			zzzMontaTreeView(glfPermissoes(trgPermissoes.RowIndex - 1).cdAutorizacao)

			' voltar para a tab correta
			tabPrincipal.Tab = 0

			' levar para a treeview
			supVoltaCampo(tvwPermissoes)

			' incluir uma senha aleatória
			zzzInsereSenhaAleatoria()

			' incluir resumo na tela
			If supAmbienteDesktop() Then
				zzzIncluiResumoPermissoes(tvwPermissoes.Nodes(1).Child)
			End If


			' já que eu preenchi a treeview com as opções permitidas, eu já posso gravar
			sbbButtonBar.Buttons("Grava").Enabled = True

		Catch ex As Exception
			If supTrataErro(Err, "") Then Stop
		End Try

	End Sub
	Public Sub mnuMostraDetalhes_Click()

		Try

			' criar uma instancia de formulário modal
			Dim frmDetalhes As clrDetalhesAutorizacaoTemporaria = supInicializaFormModal(Of frmDetalhesAutorizacaoTemporaria, clrDetalhesAutorizacaoTemporaria)()

			' carregar este form
			frmDetalhes.CarregaInformacoes(glfPermissoes(trgPermissoes.RowIndex - 1).cdAutorizacao)

			' abrir o formulário
			supAbreFormModal(frmDetalhes, "", True)

		Catch ex As Exception
			If supTrataErro(Err, "") Then Stop
		End Try

	End Sub
	Public Sub mnuRemoveSelecao_Click()

		Try

			' remover seleção 
			zzzExecutaSelecao(tvwPermissoes.SelectedItem, False)

			' zerar resumo informativo das permissoes
			mskResultadoSelecao.Clear()
			glfPrimeiraVez = False

			'  incluir novo
			zzzIncluiResumoPermissoes(tvwPermissoes.Nodes(1).Child)

			' terminar processamento
			glfPrimeiraVez = False

		Catch ex As Exception
			If supTrataErro(Err, "") Then Stop
		End Try

	End Sub
	Public Sub mnuRemoveSelecaoAutorizacao_Click()

		zzzAlteraSelecao(False)

	End Sub
	Public Sub mnuSelecionaTodos_Click()

		Try

			' marcar seleção 
			zzzExecutaSelecao(tvwPermissoes.SelectedItem, True)

			' posso gravar
			sbbButtonBar.Buttons("Grava").Enabled = True

			' zerar resumo informativo das permissoes
			mskResultadoSelecao.Clear()
			glfPrimeiraVez = False


			'  incluir novo
			zzzIncluiResumoPermissoes(tvwPermissoes.Nodes(1).Child)

			' terminar processamento
			glfPrimeiraVez = False

		Catch ex As Exception
			If supTrataErro(Err, "") Then Stop
		End Try

	End Sub
	Public Sub mnuSelecionaTodosAutorizacao_Click()

		zzzAlteraSelecao(True)

	End Sub
	Public Sub mskCodigoGerado_KeyPress(ByRef KeyAscii As Short)

		Try

			If KeyAscii <> 13 And KeyAscii <> 8 Then
				' Verificar se usuário digitou um caracter permitido. 
				' Não permite Brancos nem caracteres de pontuação.
				If InStr("0123456789ABCDEFGHIJLKMNOPQRSTUVXZWY", UCase(VB6VariantMethods.Chr6(KeyAscii))) = 0 Then
					' Caracter não permitido. Anula 
					KeyAscii = 0
				End If
			End If
		Catch ex As Exception
			If supTrataErro(Err, "") Then Stop
		End Try

	End Sub
	Public Sub mskDataInicial_Enter()

		Try

			' voltar para a tab correta
			If tabPrincipal.Tab <> 0 Then
				tabPrincipal.Tab = 0
			End If
			If tabPermissoes.Tab <> 0 Then
				tabPermissoes.Tab = 0
			End If
		Catch ex As Exception
			If supTrataErro(Err, "") Then Stop
		End Try

	End Sub
	Public Sub mskResultadoSelecao_Enter()

		Try

			' voltar para a tab correta
			tabPermissoes.Tab = 1
		Catch ex As Exception
			If supTrataErro(Err, "") Then Stop
		End Try

	End Sub
	Public Sub sbbButtonBar_Exclui()

		Try

			' verificar se existem pernissões temporárias marcadas
			If glfPermissoes.Where(Function(x) x.idMarcado).Count = 0 Then
				supSMsgBox("Não existe permissão temporária selecionada para ser excluída.", vbExclamation)
				Exit Sub
			End If

			' contatar se realmente deseja removelas
			If glbGenericas.EmiteQuestionamento("Deseja realmente remover as autorizações selecionadas?", vbYesNo + vbQuestion) = vbNo Then Exit Sub

			' iniciar uma transação
			supBeginTrans()

			' excluir as autorizações 
			For Each objAutorizacaoTemporaria In glfPermissoes.Where(Function(x) x.idMarcado)

				' apagar as permissões para os menus
				If Not xxxApaga_AutorizacaoTemporaria_Menu(objAutorizacaoTemporaria.cdAutorizacao) Then
					Call supRollback()
					Exit Sub
				End If

				' apagar os usuários, pois agora são multiplos
				If Not xxxApaga_AutorizacaoTemporaria_Usuario(objAutorizacaoTemporaria.cdAutorizacao) Then
					Call supRollback()
					Exit Sub
				End If

				' excluir a autorização temporaria
				If Not xxxApaga_AutorizacaoTemporaria(objAutorizacaoTemporaria.cdAutorizacao) Then
					Call supRollback()
					Exit Sub
				End If

			Next

			' finalizar a transação
			supCommitTrans()

			' dar um flush
			sbbButtonBar_Limpa()

		Catch ex As Exception
			If supTrataErro(Err, "") Then Stop
		End Try

	End Sub
	Public Sub sbbButtonBar_Grava()

		' declarar variáveis
		Dim intUsuarioAnterior As Short
		Dim intItem As Short
		Dim intMenu As Short
		Dim strDataFinal As String = ""
		Dim strDataInicial As String = ""
		Dim objSeguranca As New clsSeguranca
		Dim strIntegridade As String = ""
		Dim strOpcaoEncontrada As String = ""
		Dim strNomeCompletoUsuario As String = ""
		Dim arrMenu() As typMenu

		Try

			' validar data de Inicial
			If Not supCampoPreenchido(mskDataInicial) Then Exit Sub

			' validar data de Final
			If Not supCampoPreenchido(mskDataFinal) Then Exit Sub

			' validar chave obrigatória
			If Not supCampoPreenchido(mskCodigoGerado) Then Exit Sub

			' senha já está sendo utilizada
			If xxxExiste_AutorizacaoTemporaria_cdAutorizacao(mskCodigoGerado.Text, glbCdUsuario) Then
				supSMsgBox("A senha da autorização já está sendo utilizada.", vbExclamation)
				supVoltaCampo(mskCodigoGerado)
				Exit Sub
			End If

			' deve ter ao menos 5 caracteres
			If VB6Methods.Len6(mskCodigoGerado.Text) < 5 Then
				supSMsgBox("O mínimo de caracteres para a senha é 5.", vbExclamation)
				supVoltaCampo(mskCodigoGerado)
				Exit Sub
			End If

			' data Final não pode ser anterior à data Inicial
			If VB6VariantMethods.DateDiff6("d", mskDataInicial.Text, mskDataFinal.Text, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
				supSMsgBox("A data final não pode ser menor que a inicial.", vbExclamation)
				supVoltaCampo(mskDataFinal)
				Exit Sub
			End If

			' data Final não pode ser anterior a data do sistema
			If VB6VariantMethods.DateDiff6("d", Now, mskDataFinal.Text, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
				supSMsgBox("A data final não pode ser menor que a data do sistema.", vbExclamation)
				supVoltaCampo(mskDataFinal)
				Exit Sub
			End If

			' data Inicial não pode ser anterior a data do sistema
			If VB6VariantMethods.DateDiff6("d", Now, mskDataInicial.Text, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
				supSMsgBox("A data inicial não pode ser menor que a data do sistema.", vbExclamation)
				supVoltaCampo(mskDataInicial)
				Exit Sub
			End If

			' hora Inicial não pode ser anterior a hora do sistema se data for a mesma
			If mskHoraInicial.Text <> "" Then
				If VB6VariantMethods.DateDiff6("n", VB6Methods.Format6(Now, "HH:MM", 0, 0), VB6Methods.Format6(VB6Methods.Format6(mskHoraInicial.Text, "00:00", 0, 0), "HH:MM", 0, 0), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 And VB6VariantMethods.DateDiff6("d", Now, mskDataInicial.Text, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) = 0 Then
					supSMsgBox("A hora inicial não pode ser menor que a hora do sistema.", vbExclamation)
					supVoltaCampo(mskHoraInicial)
					Exit Sub
				End If
			End If

			' hora Final não pode ser anterior a hora do sistema se data for a mesma
			If mskHoraFinal.Text <> "" Then
				If VB6VariantMethods.DateDiff6("n", VB6Methods.Format6(Now, "HH:MM", 0, 0), VB6Methods.Format6(VB6Methods.Format6(mskHoraFinal.Text, "00:00", 0, 0), "HH:MM", 0, 0), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 And VB6VariantMethods.DateDiff6("d", Now, mskDataFinal.Text, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) = 0 Then
					supSMsgBox("A hora final não pode ser menor que a hora do sistema.", vbExclamation)
					supVoltaCampo(mskHoraFinal)
					Exit Sub
				End If
			End If

			' hora Inicial não pode ser maior que a Final se as datas forem iguais
			If mskHoraInicial.Text <> "" And mskHoraFinal.Text <> "" Then
				If mskDataInicial.Text = mskDataFinal.Text Then
					If VB6VariantMethods.DateDiff6("n", VB6Methods.Format6(VB6Methods.Format6(mskHoraInicial.Text, "00:00", 0, 0), "HH:MM", 0, 0), VB6Methods.Format6(VB6Methods.Format6(mskHoraFinal.Text, "00:00", 0, 0), "HH:MM", 0, 0), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
						supSMsgBox("A hora inicial não pode ser maior que a hora final.", vbExclamation)
						supVoltaCampo(mskHoraInicial)
						Exit Sub
					End If
				End If
			End If

			' verificar existencia de usuários a serem autorizados
			If tvwPermissoes.Nodes.Count = 1 Then
				supSMsgBox("Não há usuários para atribuir permissão.", vbExclamation)
				supVoltaCampo(tvwPermissoes)
				Exit Sub
			End If

			' verificar se existem pernissões selecionadas
			If glfAutorizacaoUsuario.Count < 1 Then
				supSMsgBox("Ao menos uma permissão deve ser selecionada.", vbExclamation)
				supVoltaCampo(tvwPermissoes)
				Exit Sub
			End If

			' recuperar o nome do autorizador
			strNomeCompletoUsuario = xxxRetorna_Usuario_nmCompletoUsuario(glbCdUsuario)

			' mover as datas Final e inicial
			strDataInicial = mskDataInicial.Text
			strDataFinal = mskDataFinal.Text

			' verificar existencia de horários
			If mskHoraInicial.Text <> "" Then
				strDataInicial = strDataInicial & " " & Mid(VB6Methods.Format6(mskHoraInicial.Text, "0000", 0, 0), 1, 2) & ":" & Mid(VB6Methods.Format6(mskHoraInicial.Text, "0000", 0, 0), 3, 2)
			End If

			' verificar existencia de horários
			If mskHoraFinal.Text <> "" Then
				strDataFinal = strDataFinal & " " & Mid(VB6Methods.Format6(mskHoraFinal.Text, "0000", 0, 0), 1, 2) & ":" & Mid(VB6Methods.Format6(mskHoraFinal.Text, "0000", 0, 0), 3, 2)
			End If

			' gerar uma assinatura de integridade para esta autorização temporária
			strIntegridade = objSeguranca.AssinaturaMD5EmString(zzzRetornaIntegridade())

			' iniciar uma transação
			supBeginTrans()

			' gravar a autorização temporária com os datas de autorização e numero de vezes
			If Not xxxInsere_AutorizacaoTemporaria(mskCodigoGerado.Text, mskQuantidadeVezes.Text, mskQuantidadeVezes.Text, glbCdUsuario, strDataInicial, strDataFinal, strIntegridade, mskNomeAutorizador.Text, strNomeCompletoUsuario) Then
				Call supRollback()
				Exit Sub
			End If

			' recupera a hierarquia de menus
			Call glbHierarquiaMenus.RetornaEstruturaMenus(arrMenu, True)

			' gravar as atribuições de permissão
			For intItem = 1 To glfAutorizacaoUsuario.Count

				' ir para o item
				glfAutorizacaoUsuario.Index = intItem

				' recuperar o menu
				For intMenu = 1 To VB6ArrayMethods.UBound6(arrMenu, 1)

					' verificar menu
					If glfAutorizacaoUsuario.Fields("OpcaoMenu").AsString = arrMenu(intMenu).nmMenu Then
						strOpcaoEncontrada = arrMenu(intMenu).idMenu
						Exit For
					End If

				Next

				' gravar a permissao para o menu
				If Not xxxInsere_AutorizacaoTemporaria_Menu(mskCodigoGerado.Text, glfAutorizacaoUsuario.Fields("Codigo").AsInteger, strOpcaoEncontrada, glfAutorizacaoUsuario.Fields("TipoPermissao").AsInteger) Then
					Call supRollback()
					Exit Sub
				End If

				' gravar o usuário em outra tabela, pois agora são múltiplos
				If glfAutorizacaoUsuario.Fields("Codigo").AsInteger <> intUsuarioAnterior Then
					If Not xxxInsere_AutorizacaoTemporaria_Usuario(mskCodigoGerado.Text, glfAutorizacaoUsuario.Fields("Codigo").AsInteger, glfAutorizacaoUsuario.Fields("Nome").AsString, glfAutorizacaoUsuario.Fields("NomeCompleto").AsString) Then
						Call supRollback()
						Exit Sub
					End If
					intUsuarioAnterior = glfAutorizacaoUsuario.Fields("Codigo").AsInteger
				End If

			Next

			' finalizar inclusão das autorizações para usuários
			supCommitTrans()

			' desligar o botão de gravar
			sbbButtonBar.Buttons("Grava").Enabled = False

			' fazer o dar um flush
			sbbButtonBar_Limpa()

			' liberar classe
			objSeguranca = Nothing

			' definir autorizações temporárias existentes
			zzzAutorizacoesTemporariasDefinidas()

		Catch ex As Exception
			If supTrataErro(Err, "") Then Stop
		End Try

	End Sub
	Public Sub sbbButtonBar_Imprime()

		' declarar variáveis
		Dim arrMenus() As typMenu
		Dim objConsultaPermissoes As New clsContainer
		Dim objConsultaMenu As New clsContainer
		Dim objConsultaUsuario As New clsContainer
		Dim strTipoPermissao As String = ""
		Dim intMenu As Short
		Dim strOpcao As String = ""
		Dim strSituacao As String = ""
		Dim strLinha As String


		Try

			' esconder o form durante a impressão
			If supAmbienteDesktop() Then Form.Hide()

			' verificar se existem pernissões temporárias marcadas
			If glfPermissoes.Where(Function(x) x.idMarcado).Count = 0 Then
				supSMsgBox("Não existe permissão temporária selecionada para a impressão.", vbExclamation)
				GoTo Finaliza
			End If

			' definir propriedades do relatório
			Call zzzDefineRelatorio()

			' inicializar o relatório
			If supInicializaRelatorio(0, "<@" & supNomePrefeitura() & "@>", Nothing) Then

				' montar a hierarquia de menus
				Call glbHierarquiaMenus.RetornaEstruturaMenus(arrMenus, True)

				' emitir os valores para as autorizações selecionadas
				For Each objAutorizacao In glfPermissoes.Where(Function(x) x.idMarcado)

					' recuperar a autorização
					If Not xxxConsulta_AutorizacaoTemporaria(objAutorizacao.cdAutorizacao, objConsultaPermissoes) Then GoTo Finaliza

					' emitir dados da autorização
					strLinha = ""
					supImprimeLinha(strLinha, "")
					strLinha = "Nome completo do usuário autorizador : " & objConsultaPermissoes.FieldByName("nmCompletoUsuario").AsString
					supImprimeLinha(strLinha, "")
					strLinha = "   Código da Autorização : " & objAutorizacao.cdAutorizacao
					supImprimeLinha(strLinha, "")
					strLinha = "   Data e Hora Inicial : " & If(InStr(objConsultaPermissoes.FieldByName("dtInicial").AsString, ":") <> 0, VB6Methods.Format6(objConsultaPermissoes.FieldByName("dtInicial").AsDate, "DD/MM/YYYY HH:MM", 0, 0), VB6Methods.Format6(objConsultaPermissoes.FieldByName("dtInicial").AsDate, "DD/MM/YYYY", 0, 0))
					supImprimeLinha(strLinha, "")
					strLinha = "   Data e Hora Final : " & If(InStr(objConsultaPermissoes.FieldByName("dtFinal").AsString, ":") <> 0, VB6Methods.Format6(objConsultaPermissoes.FieldByName("dtFinal").AsDate, "DD/MM/YYYY HH:MM", 0, 0), VB6Methods.Format6(objConsultaPermissoes.FieldByName("dtFinal").AsDate, "DD/MM/YYYY", 0, 0))
					supImprimeLinha(strLinha, "")
					strLinha = "   Código do Autorizador : " & objConsultaPermissoes.FieldByName("cdAutorizador").AsString
					supImprimeLinha(strLinha, "")
					strLinha = "   Nome do Autorizador : " & objConsultaPermissoes.FieldByName("NmUsuario").AsString
					supImprimeLinha(strLinha, "")
					strLinha = "   Número Limite de Acessos : " & If(objConsultaPermissoes.FieldByName("nrVezesOriginal").AsInteger = 0, "Acesso ilimitado", objConsultaPermissoes.FieldByName("nrVezesOriginal").AsInteger)
					supImprimeLinha(strLinha, "")
					strLinha = "   Número de Acessos Restantes : " & If(objConsultaPermissoes.FieldByName("nrVezesAtual").AsString = "", "Acesso não definido", objConsultaPermissoes.FieldByName("nrVezesAtual").AsString)
					supImprimeLinha(strLinha, "")

					' situação da autorização
					Select Case objConsultaPermissoes.FieldByName("inEstado").AsInteger
						Case 0
							strSituacao = "Nunca utilizada"
						Case 1
							strSituacao = "Já utilizada"
						Case 2
							strSituacao = "Integridade corrompida"
						Case 3
							strSituacao = "Expirada por data e hora"
						Case Else
							strSituacao = "Expirada por número de vezes"
					End Select

					' emitir situação 
					strLinha = "   Situação da Autorização : " & strSituacao
					supImprimeLinha(strLinha, "")

					' dar uma quebra de linha
					strLinha = ""
					supImprimeLinha(strLinha, "")

					' cabeçalho dos usuários
					strLinha = "   Usuários autorizados e suas permissões : "
					supImprimeLinha(strLinha, "")

					' recuperar o nome do(s) usuário(s) autorizado(s) 
					If xxxConsulta_AutorizacaoTemporaria_Usuario(objAutorizacao.cdAutorizacao, objConsultaUsuario) Then

						' montar usuários e as permissoes de menu
						Do While Not objConsultaUsuario.EOF
							If xxxConsulta_AutorizacaoTemporaria_Menu(objAutorizacao.cdAutorizacao, objConsultaUsuario.FieldByName("CdUsuario").AsInteger, objConsultaMenu) Then

								' imprimir usuário
								strLinha = "      Usuário : " & objConsultaUsuario.FieldByName("nmCompletoUsuario").AsString
								supImprimeLinha(strLinha, "")

								' emitir valores de permissões temporárias
								Do While Not objConsultaMenu.EOF

									' recuperar nome do menu
									strOpcao = ""
									strTipoPermissao = ""
									For intMenu = 1 To VB6ArrayMethods.UBound6(arrMenus, 1)

										' verificar menu
										If objConsultaMenu.FieldByName("chOpcao").AsString = arrMenus(intMenu).idMenu Then
											strOpcao = arrMenus(intMenu).nmMenu
											Exit For
										End If

									Next

									' tipo de permissao 
									Select Case objConsultaMenu.FieldByName("tpAutorizacao").AsInteger
										Case 1
											strTipoPermissao = "Entrada"
										Case 2
											strTipoPermissao = "Gravação"
										Case 3
											strTipoPermissao = "Entrada e Gravação"
										Case 4
											strTipoPermissao = "Exclusão"
										Case 5
											strTipoPermissao = "Entrada e Exclusão"
										Case 6
											strTipoPermissao = "Exclusão e Gravação"
										Case 7
											strTipoPermissao = "Entrada, Exclusão e Gravação"
									End Select

									' montar linha
									strLinha = "         " & strOpcao & " (" & strTipoPermissao & ")"

									' mandar imprimir
									supImprimeLinha(strLinha, "")

									' proximo menu
									objConsultaMenu.MoveNext()

								Loop

							Else
								GoTo Finaliza
							End If

							' proximo usuário
							objConsultaUsuario.MoveNext()

						Loop

					Else
						GoTo Finaliza
					End If

				Next

				' emitir quebra de linha ao final
				strLinha = ""
				supImprimeLinha(strLinha, "")

				' finalizar o relatório
				Call supFinalizaRelatorio(Nothing)

			End If

Finaliza:
			' liberar a hierarquia de menus
			VB6ArrayMethods.Erase6(arrMenus)

			' trazer o form para a tela
			If supAmbienteDesktop() Then Form.Show(VBRUN.FormShowConstants.vbModal)

		Catch ex As Exception
			If supTrataErro(Err, "") Then Stop
			If supAmbienteDesktop() Then Form.Show(VBRUN.FormShowConstants.vbModal)
		End Try

	End Sub
	Public Sub sbbButtonBar_Limpa()

		Try
			' chamar rotinas delocação de memória
			glfAutorizacaoUsuario.DeleteAll()

			' inicializar controles
			mskCodigoGerado.Clear()
			mskDataFinal.Clear()
			mskDataInicial.Clear()
			mskHoraInicial.Clear()
			mskHoraFinal.Clear()
			mskQuantidadeVezes.Text = "0"
			mskResultadoSelecao.Clear()
			zzzInsereSenhaAleatoria()

			' inicializar a treeview
			zzzMontaTreeView("")

			' dar um flush no browser de usuarios existentes
			zzzAutorizacoesTemporariasDefinidas()

			' desligar combobar
			sbbButtonBar.Buttons("Grava").Enabled = False
			sbbButtonBar.Buttons("Exclui").Enabled = False
			sbbButtonBar.Buttons("Imprime").Enabled = False

			' voltar o cursor para a tab correta
			tabPrincipal.Tab = 0
			tabPermissoes.Tab = 0

			' voltar para o componente adequado
			supVoltaCampo(mskDataInicial)

		Catch ex As Exception
			If supTrataErro(Err, "") Then Stop
		End Try

	End Sub
	Public Sub tabPermissoes_Enter()

		Try

			' definir componente
			Select Case tabPermissoes.Tab
				Case 0
					supVoltaCampo(tvwPermissoes)
				Case 1
					supVoltaCampo(mskResultadoSelecao)
			End Select

		Catch ex As Exception
			If supTrataErro(Err, "") Then Stop
		End Try

	End Sub
	Public Sub tabPrincipal_Enter()

		Try

			' definir componente
			Select Case tabPrincipal.Tab
				Case 0
					supVoltaCampo(tvwPermissoes)
				Case 1
					supVoltaCampo(trgPermissoes)
			End Select

		Catch ex As Exception
			If supTrataErro(Err, "") Then Stop
		End Try

	End Sub
	Public Sub trgPermissoes_Enter()

		Try

			' voltar para a tab correta
			tabPrincipal.Tab = 1
		Catch ex As Exception
			If supTrataErro(Err, "") Then Stop
		End Try

	End Sub
	Public Sub trgPermissoes_ClickOnPoint(ByVal Row As Integer, ByVal Col As Short, ByVal Button As Short, ByRef Cancel As Boolean)

		Try

			' inibir evento até que se defina o registro com cabeçalho
			If supAmbienteDesktop() Then
				If Row = 0 Then Exit Sub
			End If

			' verificar se foi clicado no botão direito
			If Button = 2 Then

				' decidir se mnuDuplicaAutorizacao ficará disponível
				mnuDuplicaAutorizacao.Enabled = (tvwPermissoes.Nodes.Count <> 1)

				' posicionar-se no registro
				trgPermissoes.RowIndex = Row

				' emitir o menu de opções
				If supAmbienteDesktop() Then Form.PopupMenu(mnuAutorizacao)
				Exit Sub

			End If

			' dar acionar expectativa a ser executada
			Select Case Col

				Case 1

					' ligar o botão de exclusão
					sbbButtonBar.Buttons("Exclui").Enabled = True
					sbbButtonBar.Buttons("Imprime").Enabled = True

					' verificar se é o cabeçalho
					If Row = 0 Then

						' inverter a opção 
						glfMarcarTodos = Not glfMarcarTodos

						' marcar todos os itens
						glfPermissoes.ForEach(Sub(x) x.idMarcado = glfMarcarTodos)

						' redesenhar o componente
						trgPermissoes.Refresh(0)

						' terminar processamento
						Exit Sub

					End If

					' ajustar a linha 
					Dim linha As Integer = Row - 1

					' inverter checkbox da autorização temporária
					glfPermissoes(linha).idMarcado = Not glfPermissoes(linha).idMarcado

					' rede-senhar o registro
					trgPermissoes.RowIndex = Row
					trgPermissoes.Refresh(Row)

			End Select

		Catch ex As Exception
			If supTrataErro(Err, "") Then
				Stop
			End If
		End Try

	End Sub
	Public Sub trgPermissoes_Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String) Handles trgPermissoes.Fetch

		Try

			' declarar variáveis
			Dim linha As Integer = Row - 1

			' verificar qual coluna está sendo montada
			Select Case Col

				Case 1
					Value = glfPermissoes(linha).idMarcado
				Case 2
					Value = glfPermissoes(linha).cdAutorizacao
				Case 3
					Value = glfPermissoes(linha).dtInicial
				Case 4
					Value = glfPermissoes(linha).dtFinal
				Case 5
					Value = glfPermissoes(linha).nmUsuario

			End Select

		Catch ex As Exception
			If supTrataErro(Err, "") Then Stop
		End Try

	End Sub
	Public Sub trgPermissoes_RowInfo(ByVal Row As Integer) Handles trgPermissoes.RowInfo

		Try
			trgPermissoes.RowIndex = Row
			mnuMostraDetalhes_Click()
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try

	End Sub
	Public Sub tvwPermissoes_DblClick()

		Try

			' se for um comentário não fazer; se a cor da imagem for um passo anterior à marcação, não permitir o click duplo
			If tvwPermissoes.SelectedItem.Image <= 6 Then Exit Sub

			' verificar o que está marcado
			If tvwPermissoes.SelectedItem.Image = 7 Then

				' verde 2 exclusão -> gravação vermelho 1
				tvwPermissoes.SelectedItem.Image = 8

			ElseIf tvwPermissoes.SelectedItem.Image = 8 Then

				' vermelho 1 -> gravação Verde 2 exclusão 
				sbbButtonBar.Buttons("Grava").Enabled = True
				tvwPermissoes.SelectedItem.Image = 7

			ElseIf tvwPermissoes.SelectedItem.Image = 9 Then

				' exclusão Azul 4 exclusão -> vermelho 3 gravação exclusão
				tvwPermissoes.SelectedItem.Image = 10

			ElseIf tvwPermissoes.SelectedItem.Image = 10 Then

				' vermelho 3 gravação exclusão  -> Azul 4 exclusão 
				sbbButtonBar.Buttons("Grava").Enabled = True
				tvwPermissoes.SelectedItem.Image = 9

			ElseIf tvwPermissoes.SelectedItem.Image = 11 Then

				' verde 5 entrada -> entrada vermelho 6
				tvwPermissoes.SelectedItem.Image = 12

			ElseIf tvwPermissoes.SelectedItem.Image = 12 Then

				' vermelho 5 entrada -> entrada verde 6
				tvwPermissoes.SelectedItem.Image = 11
				sbbButtonBar.Buttons("Grava").Enabled = True

			End If

			' incluir resumo na tela
			glfPrimeiraVez = False
			zzzIncluiResumoPermissoes(tvwPermissoes.Nodes(1).Child)

			' terminar processamento
			glfPrimeiraVez = False

		Catch ex As Exception
			If supTrataErro(Err, "") Then Stop
		End Try

	End Sub
	Public Sub tvwPermissoes_Enter()

		Try

			' voltar para a tab correta
			tabPermissoes.Tab = 0
		Catch ex As Exception
			If supTrataErro(Err, "") Then Stop
		End Try

	End Sub
	Public Sub tvwPermissoes_KeyPress(ByRef KeyAscii As Short)

		Try

			' verificar se o usuário digitou um espaço
			If KeyAscii = Keys.Space Then
				' trapacear
				tvwPermissoes_DblClick()
			End If

		Catch ex As Exception
			If supTrataErro(Err, "") Then Stop
		End Try

	End Sub
	Public Sub tvwPermissoes_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single)

		' captura evento de botão clicado antes de executar o metodo click
		glfClicouBotaoDireito = (Button = 2)

	End Sub
	Public Sub tvwPermissoes_NodeClick(<SUTipo(GetType(ISUTreeViewNode))> ByVal Node As Object)

		Try

			' apenas quando for um click de botão direito
			If Not glfClicouBotaoDireito Then Exit Sub

			' zerar click do botão direito
			glfClicouBotaoDireito = False

			' verificar se existem filhos para aquele click
			If tvwPermissoes.SelectedItem.Children = 0 Then Exit Sub

			' exibir poup-menu
			If supAmbienteDesktop() Then Form.PopupMenu(mnuTreeView)

		Catch ex As Exception
			If supTrataErro(Err, "") Then Stop
		End Try

	End Sub

End Class
