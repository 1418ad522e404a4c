' Runs a rule editor window with a tree of calls and rules (tvwRegras), an optional list of
' filtered rules (lvwRegras) above the tree, and a tab control (ocxAbas) that holds the selected
' rule's fields. MostraJanela must supply the rules engine before the form is used. The first
' paint runs the button bar's "Limpa" action to fill the view. Change and Click handlers on the
' fields report edits through zzzPermiteGravacao, and GotFocus handlers store the focused
' control's name in ocxAbas.Tag. Saving checks the conditions and assignments held in glfCondicoes
' and glfAtribuicoes, asks the engine about duplicate active rules, writes through zzzGrava, then
' selects the saved node again by its key.
Imports PrilaLio
Imports VBLibrary
Imports System.Xml

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class frmEditorRegras
	Inherits PrilaLio.SUForm

	'----------------------------------------------------
	Const TAB_REGRA As Short = 0
	''' <summary>
	''' Together with TAB_REGRA (0), these are indexes of the tabs in ocxAbas. Rule fields switch to
	''' TAB_REGRA when they get focus, and TAB_SCRIPT is hidden in Form_Load.
	''' </summary>
	Const TAB_SCRIPT As Short = 1
	Const TAB_HISTORICO As Short = 2

	Dim glfBloqueiaDrag As Boolean
	Dim glfBloqueiaGravacao As Boolean
	''' <summary>
	''' While True, chkTipo_Click returns at once, so a click does not reach zzzPermiteGravacao.
	''' </summary>
	Dim glfCarregando As Boolean
	''' <summary>
	''' Created empty in Form_Load.
	''' </summary>
	Dim glfCondicoesFiltro As Collection
	Dim glfNodeAnterior As VB6Node
	Dim glfNodeFonte As VB6Node
	''' <summary>
	''' Set True in Form_Load and cleared on the first Paint, so the initial "Limpa" runs only once.
	''' </summary>
	Dim glfPrimeiraVez As Boolean
	Dim glfProduto As clsObjetoCOM
	Dim glfServicos As XmlDocument
	Dim glfServidor As clsServidorCOM
	Dim glfVisualizaScript As Boolean

	Private components As System.ComponentModel.IContainer

	''' <summary>
	''' Stores the engine and its database in form-level state that the save path relies on, adjusts
	''' the layout, then shows the form.
	''' </summary>
	Public Sub MostraJanela(ByVal parMotor As clsMotorRegras, ByVal parChamadas As String, ByVal parArgumentos As String)
		'----------------------------------------------------------------------------------------
		'Apresentação do form
		'----------------------------------------------------------------------------------------
		glfMotor = parMotor
		glfBancoDados = glfMotor.BancoDados

		' Without export support the export check box is not needed, so the tree grows down over
		' its space. For example, if the check box spans 9000 to 9300 and the tree ends at 8800,
		' the tree grows by 500 and ends level with the box's bottom edge.
		If Not glfMotor.Exportacao Then
			With tvwRegras
				.Height = .Height + (chkExportacao.Top + chkExportacao.Height - (tvwRegras.Top + tvwRegras.Height))
			End With
		End If

		Me.Show(0, Nothing)

	End Sub

	''' <summary>
	''' A chkAtiva whose Tag is "#HISTORICO#" does not report the click as an edit.
	''' </summary>
	Private Sub chkAtiva_Click() Handles chkAtiva.Click
		'----------------------------------------------------------------------------------------
		If chkAtiva.Tag <> "#HISTORICO#" Then
			Call zzzPermiteGravacao("")
		End If

	End Sub

	Private Sub chkAtiva_GotFocus() Handles chkAtiva.GotFocus
		'UPGRADE_WARNING: Couldn't resolve default property of object ocxAbas.Tag. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		ocxAbas.Tag = chkAtiva.Name
		ocxAbas.Tab = TAB_REGRA
	End Sub

	''' <summary>
	''' Turning export on shows check boxes on the tree nodes.
	''' </summary>
	Private Sub chkExportacao_Click() Handles chkExportacao.Click
		'-----------------------------------------------------------------------------------------
		tvwRegras.CheckBoxes = (chkExportacao.Value = VBRUN.CheckBoxConstants.vbChecked)
	End Sub

	''' <summary>
	''' zzzVerificaGravacaoCheckBox gates the change. When filtering is turned on,
	''' zzzAtualizaListView must succeed in filling the list; otherwise the user is warned and the
	''' box is unchecked again.
	''' </summary>
	Private Sub chkFiltro_Click() Handles chkFiltro.Click
		'-----------------------------------------------------------------------------------------
		If zzzVerificaGravacaoCheckBox(chkFiltro) Then
			If chkFiltro.Value = VBRUN.CheckBoxConstants.vbChecked Then
				If Not zzzAtualizaListView() Then
					Call supSMsgBox("Não foi possível aplicar o filtro. Não há chamada selecionada.", vbOKOnly + vbExclamation)
					chkFiltro.Value = VBRUN.CheckBoxConstants.vbUnchecked
					Exit Sub
				End If
				lvwRegras.Visible = True
				' Places the tree 60 below the list. For example, a list at Top 120 with Height
				' 2000 puts the tree at 2180.
				tvwRegras.Top = lvwRegras.Top + lvwRegras.Height + 60
			Else
				lvwRegras.Visible = False
				tvwRegras.Top = lvwRegras.Top + 60
			End If
			' Stretches the tree so that it ends 60 above chkExportacao, whichever position it now
			' starts from.
			tvwRegras.Height = chkExportacao.Top - 60 - tvwRegras.Top
			' Reloads the tree so that it reflects the new filter state.
			sbbButtonBar.Buttons("Limpa").Execute()
		End If
	End Sub

	Private Sub chkFixa_Click() Handles chkFixa.Click
		'-----------------------------------------------------------------------------------------
		Call zzzPermiteGravacao("")
	End Sub

	Private Sub chkFixa_GotFocus() Handles chkFixa.GotFocus
		'-----------------------------------------------------------------------------------------
		ocxAbas.Tag = chkFixa.Name
		ocxAbas.Tab = TAB_REGRA
	End Sub

	''' <summary>
	''' Like the filter box, this reloads through "Limpa" only when zzzVerificaGravacaoCheckBox
	''' allows the change.
	''' </summary>
	Private Sub chkSomenteAtivas_Click() Handles chkSomenteAtivas.Click
		'-----------------------------------------------------------------------------------------
		If zzzVerificaGravacaoCheckBox(chkSomenteAtivas) Then
			sbbButtonBar.Buttons("Limpa").Execute()
		End If

	End Sub

	Private Sub chkSomenteAtivas_GotFocus() Handles chkSomenteAtivas.GotFocus
		'-----------------------------------------------------------------------------------------
		ocxAbas.Tag = chkSomenteAtivas.Name
		ocxAbas.Tab = TAB_REGRA
	End Sub

	Private Sub chkTipo_Click() Handles chkTipo.Click
		'-----------------------------------------------------------------------------------------
		If glfCarregando Then Exit Sub

		Call zzzPermiteGravacao("")
	End Sub

	Private Sub chkTipo_GotFocus() Handles chkTipo.GotFocus
		'-----------------------------------------------------------------------------------------
		ocxAbas.Tag = chkTipo.Name
		ocxAbas.Tab = TAB_REGRA
	End Sub

	Private Sub Form_Load() Handles MyBase.Load
		'-----------------------------------------------------------------------------------------
		Try
			'-----------------------------------------------------------------------------------------
			glfPrimeiraVez = True

			Call supAtribuiIcone(Me)
			Call supCentralizaForm(Me)

			' The script tab is hidden from the start, and picRegra takes the place of picChamada.
			ocxAbas.TabVisible(TAB_SCRIPT) = False
			picChamada.BackColor = System.Drawing.SystemColors.Control
			picChamada.Visible = False

			picRegra.BackColor = picChamada.BackColor
			' picRegra sits at exactly the same position as picChamada, so the two panels share
			' one area and only one is visible at a time.
			picRegra.Top = picChamada.Top
			picRegra.Left = picChamada.Left
			picRegra.Visible = True

			glfCondicoesFiltro = New Collection

		Catch ex As System.Exception
			' When supTrataErro returns True, Stop suspends execution at this point.
			If supTrataErro(Err, "") Then Stop
		End Try

	End Sub

	Private Sub Form_Paint() Handles Me.Paint
		'-----------------------------------------------------------------------------------------
		Try
			' "Limpa" runs here rather than in Form_Load, so it happens once the form is first
			' drawn.
			If glfPrimeiraVez Then
				glfPrimeiraVez = False
				sbbButtonBar.Buttons("Limpa").Execute()
			End If

		Catch ex As System.Exception
			If supTrataErro(Err, "") Then Stop
		End Try

	End Sub

	''' <summary>
	''' Keeps the tab control pinned to the right edge and the export box pinned to the bottom. The
	''' tree and the list stretch to fill the space between them.
	''' </summary>
	Private Sub Form_Resize() Handles Me.Resize
		'-----------------------------------------------------------------------------------------
		Dim wldOffSet1 As Short
		Dim wldOffSet2 As Short
		Dim wldOffSet3 As Short

		If Me.WindowState <> System.Windows.Forms.FormWindowState.Minimized Then

			' Enforces a minimum size of 10035 by 15360 in the form's units.
			If Me.Height < 10035 Then Me.Height = 10035
			If Me.Width < 15360 Then Me.Width = 15360

			' The gaps are measured before anything moves so they can be kept. For example, with
			' ocxAbas.Left 8000 and tree width 7800 the gap is 200; if ocxAbas moves to 9000, the
			' tree widens to 8800.
			wldOffSet1 = ocxAbas.Left - tvwRegras.Width
			wldOffSet2 = chkExportacao.Top - (tvwRegras.Top + tvwRegras.Height)
			wldOffSet3 = ocxAbas.Left - lvwRegras.Width

			ocxAbas.Left = Me.ScaleWidth - (ocxAbas.Width + 60)

			' If a new width or height would be negative, the old value is kept.
			tvwRegras.Width = If((ocxAbas.Left - wldOffSet1) < 0, tvwRegras.Width, ocxAbas.Left - wldOffSet1)
			lvwRegras.Width = If((ocxAbas.Left - wldOffSet3) < 0, lvwRegras.Width, ocxAbas.Left - wldOffSet3)

			' Puts the export box 90 above the inner bottom edge. The tree height then follows it,
			' keeping the gap measured above.
			chkExportacao.Top = Me.ScaleHeight - (chkExportacao.Height + 90)

			tvwRegras.Height = If((chkExportacao.Top - (tvwRegras.Top + wldOffSet2)) < 0, tvwRegras.Height, chkExportacao.Top - (tvwRegras.Top + wldOffSet2))

		End If

	End Sub

	''' <summary>
	''' Calls zzzDesanexaDLL before the engine reference is dropped.
	''' </summary>
	Private Sub Form_Unload(ByRef Cancel As Short) Handles Me.Unload
		'-----------------------------------------------------------------------------------------
		Call zzzDesanexaDLL()

		glfMotor = Nothing

	End Sub

	Private Sub mskLimiteMaximo_Change() Handles mskLimiteMaximo.Change
		'-----------------------------------------------------------------------------------------
		Call zzzPermiteGravacao("")
	End Sub

	Private Sub mskLimiteMaximo_GotFocus() Handles mskLimiteMaximo.GotFocus
		'-----------------------------------------------------------------------------------------
		'UPGRADE_WARNING: Couldn't resolve default property of object ocxAbas.Tag. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		ocxAbas.Tag = mskLimiteMaximo.Name
	End Sub

	Private Sub mskLimiteMaximo_LostFocus() Handles mskLimiteMaximo.LostFocus
		'-----------------------------------------------------------------------------------------
		If Val(mskLimiteMaximo.Text) = 0 Then
			mskLimiteMaximo.Text = "1"
		End If

		Call zzzValidaMinimoMaximo()

	End Sub

	Private Sub mskLimiteMinimo_Change() Handles mskLimiteMinimo.Change
		'-----------------------------------------------------------------------------------------
		Call zzzPermiteGravacao("")
	End Sub

	Private Sub mskLimiteMinimo_GotFocus() Handles mskLimiteMinimo.GotFocus
		'-----------------------------------------------------------------------------------------
		'UPGRADE_WARNING: Couldn't resolve default property of object ocxAbas.Tag. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		ocxAbas.Tag = mskLimiteMinimo.Name
	End Sub

	Private Sub mskLimiteMinimo_LostFocus() Handles mskLimiteMinimo.LostFocus
		'-----------------------------------------------------------------------------------------
		If Val(mskLimiteMinimo.Text) = 0 Then
			mskLimiteMinimo.Text = "1"
		End If

		Call zzzValidaMinimoMaximo()

	End Sub

	Private Sub mskNomeRegra_Change() Handles mskNomeRegra.Change
		'-----------------------------------------------------------------------------------------
		Call zzzPermiteGravacao("")
	End Sub

	Private Sub mskNomeRegra_GotFocus() Handles mskNomeRegra.GotFocus
		'-----------------------------------------------------------------------------------------
		'UPGRADE_WARNING: Couldn't resolve default property of object ocxAbas.Tag. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		ocxAbas.Tag = mskNomeRegra.Name
		ocxAbas.Tab = TAB_REGRA
	End Sub

	Private Sub mskNomeRegra_LostFocus() Handles mskNomeRegra.LostFocus
		'-----------------------------------------------------------------------------------------
		If supValidaCampo(mskNomeRegra) Then
			Call supCampoPreenchido(mskNomeRegra)
		End If

	End Sub

	Private Sub mskPeloMenos_Change() Handles mskPeloMenos.Change
		'-----------------------------------------------------------------------------------------
		Call zzzPermiteGravacao("")
	End Sub

	Private Sub mskPeloMenos_GotFocus() Handles mskPeloMenos.GotFocus
		'-----------------------------------------------------------------------------------------
		'UPGRADE_WARNING: Couldn't resolve default property of object ocxAbas.Tag. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		ocxAbas.Tag = mskPeloMenos.Name
	End Sub

	Private Sub mskPeloMenos_LostFocus() Handles mskPeloMenos.LostFocus
		'-----------------------------------------------------------------------------------------
		If Val(mskPeloMenos.Text) = 0 Then
			mskPeloMenos.Text = "1"
		End If

	End Sub

	Private Sub optDeAte_Click() Handles optDeAte.Click
		'-----------------------------------------------------------------------------------------
		mskLimiteMinimo.Enabled = True
		mskLimiteMaximo.Enabled = True
		mskPeloMenos.Enabled = False

		Call zzzPermiteGravacao("")
	End Sub

	Private Sub optDeAte_GotFocus() Handles optDeAte.GotFocus
		'-----------------------------------------------------------------------------------------
		'UPGRADE_WARNING: Couldn't resolve default property of object ocxAbas.Tag. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		ocxAbas.Tag = optDeAte.Name
	End Sub

	Private Sub optPeloMenos_Click() Handles optPeloMenos.Click
		'-----------------------------------------------------------------------------------------
		mskPeloMenos.Enabled = True
		mskLimiteMinimo.Enabled = False
		mskLimiteMaximo.Enabled = False

		Call zzzPermiteGravacao("")
	End Sub

	Private Sub optPeloMenos_GotFocus() Handles optPeloMenos.GotFocus
		'-----------------------------------------------------------------------------------------
		'UPGRADE_WARNING: Couldn't resolve default property of object ocxAbas.Tag. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		ocxAbas.Tag = optPeloMenos.Name
	End Sub

	''' <summary>
	''' These two options leave the field changes to zzzDesabilitaMascarasLimite and do not call
	''' zzzPermiteGravacao here.
	''' </summary>
	Private Sub optSemLimite_Click() Handles optSemLimite.Click
		'-----------------------------------------------------------------------------------------
		Call zzzDesabilitaMascarasLimite()
	End Sub

	Private Sub optSemLimite_GotFocus() Handles optSemLimite.GotFocus
		'-----------------------------------------------------------------------------------------
		'UPGRADE_WARNING: Couldn't resolve default property of object ocxAbas.Tag. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		ocxAbas.Tag = optSemLimite.Name

	End Sub

	Private Sub optSomenteUma_Click() Handles optSomenteUma.Click
		'-----------------------------------------------------------------------------------------
		Call zzzDesabilitaMascarasLimite()
	End Sub

	Private Sub optSomenteUma_GotFocus() Handles optSomenteUma.GotFocus
		'-----------------------------------------------------------------------------------------
		'UPGRADE_WARNING: Couldn't resolve default property of object ocxAbas.Tag. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		ocxAbas.Tag = optSomenteUma.Name
	End Sub

	''' <summary>
	''' Deletes only after the user confirms, and only when the selected node is a rule. Call nodes
	''' and other nodes are left as they are, with no message.
	''' </summary>
	Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
		'-----------------------------------------------------------------------------------------
		Try
			'-----------------------------------------------------------------------------------------

			If tvwRegras.SelectedItem Is Nothing Then Exit Sub

			If Not supConfirmaExclusao() Then Exit Sub

			If zzzEhRegra(tvwRegras.SelectedItem) Then
				Call zzzExcluiRegra(tvwRegras.SelectedItem)
			End If

		Catch ex As System.Exception
			If supTrataErro(Err, "") Then Stop
		End Try

	End Sub

	Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
		'-----------------------------------------------------------------------------------------
		Dim wlfChaveExpandida As String = ""
		Dim wldNode As VB6Node
		Dim wliAbre As Short
		Dim wliFecha As Short
		Dim wliIndex As Short
		Dim wlfXML As XmlDocument
		Dim wliUBound As Short

		Try
			'-----------------------------------------------------------------------------------------

			If tvwRegras.SelectedItem Is Nothing Then Exit Sub

			' The selected key is kept so that the same node can be found and reloaded after the
			' save.
			wlfChaveExpandida = tvwRegras.SelectedItem.Key

			' A rule needs at least one condition, and every condition must be non-blank. Its
			' opening and closing parentheses must balance in total, and every assignment must
			' have a value. The arrays are read from index 1 to UBound6.
			If zzzEhRegra(tvwRegras.SelectedItem) Then

				'verificações relativas à regra (ela deve possuir condições e atribuições)

				If VB6ArrayMethods.UBound6(glfCondicoes, 1) = 0 Then
					supSMsgBox("A regra não possui condições.", vbOKOnly + vbExclamation)
					supVoltaCampo(trgCondicoes)
					Exit Sub
				End If

				wliUBound = VB6ArrayMethods.UBound6(glfCondicoes, 1)

				For wliIndex = 1 To wliUBound
					If Trim$(glfCondicoes(wliIndex).Condicao) = "" Then
						supSMsgBox("A regra não possui condições.", vbOKOnly + vbExclamation)
						supVoltaCampo(trgCondicoes)
						Exit Sub
					End If
				Next

				wliUBound = VB6ArrayMethods.UBound6(glfCondicoes, 1)

				For wliIndex = 1 To wliUBound
					' Counts characters of the trimmed Abre and Fecha texts, so "((" counts 2. For
					' example, rows with Abre "((" and "" and Fecha "" and "))" give 2 and 2,
					' which passes; only the totals across all rows are compared.
					wliAbre = wliAbre + VB6Methods.Len6(Trim$(glfCondicoes(wliIndex).Abre))
					wliFecha = wliFecha + VB6Methods.Len6(Trim$(glfCondicoes(wliIndex).Fecha))
				Next

				If wliAbre <> wliFecha Then
					supSMsgBox("O número de parenteses abertos não corresponde ao número de parenteses fechados.", vbOKOnly + vbExclamation)
					supVoltaCampo(trgCondicoes)
					Exit Sub
				End If

				wliUBound = VB6ArrayMethods.UBound6(glfAtribuicoes, 1)

				For wliIndex = 1 To wliUBound
					If Trim$(glfAtribuicoes(wliIndex).Valor) = "" Then
						supSMsgBox("A atribuição possui conteúdo obrigatório.", vbOKOnly + vbExclamation)
						' Moves the assignment grid to the row with the empty value before
						' focusing the grid.
						trgAtribuicoes.RowIndex = wliIndex
						supVoltaCampo(trgAtribuicoes)
						Exit Sub
					End If
				Next

			ElseIf zzzEhChamada(tvwRegras.SelectedItem) Then
				'verificações relativas à chamada
			Else
				' A node that is neither a rule nor a call is not saved.
				Exit Sub
			End If

			'validação de regras idénticas
			If chkAtiva.Value Then
				' The duplicate check runs only when the rule is active. It passes the parent
				' call's key, the node's key, the type as "1" or "0", and the conditions. When the
				' engine reports a match, its DescricaoErro is shown to name the conflicting rule.
				wlfXML = New XmlDocument()

				If glfMotor.VerificaCondicoesIguais(wlfXML, zzzNodeChamada(tvwRegras.SelectedItem).Key, tvwRegras.SelectedItem.Key, CStr(If(CBool(chkTipo.Value), 1, 0)), glfCondicoes) Then
					supSMsgBox("Não pode haver mais de uma regra ativa com as mesmas condições." & vbCrLf & vbCrLf & "Regra: " & glfMotor.DescricaoErro, vbOKOnly + vbExclamation)
					supVoltaCampo(trgCondicoes)
					Exit Sub
				End If
			End If

			' If zzzGrava returns False, the user is warned and the tree is left unchanged.
			If Not zzzGrava(tvwRegras.SelectedItem) Then
				supSMsgBox("Não foi possível realizar a gravação.", vbOKOnly + vbExclamation)
				Exit Sub
			End If

			If zzzEhRegra(tvwRegras.SelectedItem) Then
				' After a rule is saved, its node is updated with the new active and type state
				' and its new name, and the fields are enabled through zzzDesabilitaCampos(False).
				zzzDefineInativa(tvwRegras.SelectedItem, CBool(chkAtiva.Value), CBool(chkTipo.Value))
				tvwRegras.SelectedItem.Text = mskNomeRegra.Text
				zzzDesabilitaCampos(False)
			End If

			' Finds the node by the key saved earlier and runs tvwRegras_NodeClick on it to reload
			' the fields. It then selects the node and returns focus to the tree. If no key
			' matches, nothing is reselected.
			For Each wldNode In tvwRegras.Nodes
				If wldNode.Key = wlfChaveExpandida Then
					Call tvwRegras_NodeClick(wldNode)
					tvwRegras.SelectedItem = wldNode
					Call supVoltaCampo(tvwRegras)
					Exit For
				End If
			Next

		Catch ex As System.Exception
			If supTrataErro(Err, "") Then Stop
		End Try

	End Sub

End Class
