' Supports the toolbar's delete and save actions on a tree that lists user groups and the users
' under each group. Deleting a group runs in one transaction: pre-delete events, audit log
' entries, removal of memberships, the group's rights and access hours, then removal of every user
' left without a group, an integrity check, post-delete events and commit. Deleting a user removes
' only its link to the parent group, and removes the user record too when no other group holds it.
' Any failed step rolls back and jumps to Fim, which restores the mouse pointer. Saving picks the
' group or user routine from the parent of the node in glfNodeAnterior.
Imports System.Math
Imports PrilaLio
Imports VBLibrary
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.DateAndTime
Imports System.Drawing.Imaging

Partial Public Class clrGruposUsuarios
	Inherits SUControlador

	''' <summary>
	''' Menu item whose rights are checked with BOTAO_EXCLUI before either delete branch goes on.
	''' </summary>
	Public WithEvents mnuGrupoUsuarios As ISUMenu

	Sub optNuncaExpira_Enter()
		zzzControleAtivo(optNuncaExpira)
	End Sub

	Sub picImagem_Change()
		' Changing the image counts as an edit, so saving is enabled as for the other fields.
		zzzHabilitaGrava()
	End Sub

	''' <summary>
	''' Confirmation comes first and the rights check second, so a refusal of either exits before
	''' any transaction starts. The branch depends on the selected node's parent key: a child of
	''' "Grupos" is a group, and anything else is a user under its group node. In both cases the
	''' node's Tag holds the numeric code.
	''' </summary>
	Sub sbbButtonBar_Exclui()

		Dim rs As DAORecordset
		Dim rsUsuarios As DAORecordset
		Dim rsUsuariosComp As DAORecordset
		Dim rsGrupos As DAORecordset
		Dim strEvento As String = ""
		Dim vlUsuario = Nothing
		' Codes of users whose only group is the one being deleted; they get pre-delete events now
		' and post-delete events once the deletes have passed the integrity check.
		Dim clnUsuariosCompativeis As New Collection

		Try

			If tvwGruposUsuarios.SelectedItem.Parent.Key = "Grupos" Then

				If glbGenericas.EmiteQuestionamento("Deseja realmente remover o grupo de usuários " & tvwGruposUsuarios.SelectedItem.Text & " e todos os usuários que estão associados a ele?", vbYesNo Or vbQuestion) = vbNo Then
					Exit Sub
				End If

				If Not supVerificaAutorizacao(mnuGrupoUsuarios, BOTAO_EXCLUI) Then
					Exit Sub
				End If

				supBeginTrans()
				supMouseHourglass()

				' zzzEventoExclui is called with 1 before the deletes and with 2 after them; its
				' second argument is 2 for the group code and 1 for user codes.
				If Not zzzEventoExclui(1, 2, Val(tvwGruposUsuarios.SelectedItem.Tag)) Then
					supRollback()
					GoTo Fim
				End If

				' Finds members that belong to no other group. This must run before the membership
				' rows are deleted, since afterwards no rows would link anyone to this group.
				If Not supConsultaSQL("SELECT cdUsuario FROM GrupoUsuarios_Usuario" &
													" WHERE cdGrupoUsuarios = " & tvwGruposUsuarios.SelectedItem.Tag &
													" AND NOT EXISTS (" &
													"  SELECT G.cdUsuario FROM GrupoUsuarios_Usuario G" &
													"  WHERE G.cdUsuario = GrupoUsuarios_Usuario.cdUsuario" &
													"  AND G.cdGrupoUsuarios <> " & tvwGruposUsuarios.SelectedItem.Tag & " )", 512, Nothing, rsUsuariosComp) Then
					supRollback()
					GoTo Fim
				End If

				Do While Not rsUsuariosComp.EOF
					If Not zzzEventoExclui(1, 1, Val(rsUsuariosComp("cdUsuario").Value)) Then
						rsUsuariosComp.Close()
						supRollback()
						GoTo Fim
					End If

					clnUsuariosCompativeis.Add(Val(rsUsuariosComp("cdUsuario").Value))

					rsUsuariosComp.MoveNext()
				Loop

				rsUsuariosComp.Close()

				If Not supConsultaSQL("SELECT nmGrupoUsuarios, dsGrupoUsuarios" &
														" FROM GrupoUsuarios" &
														" WHERE cdGrupoUsuarios = " & tvwGruposUsuarios.SelectedItem.Tag,
														512, Nothing, rs) Then
					supRollback()
					GoTo Fim
				End If

				strEvento = "Tipo de serviço: Remoção de grupo de usuários" & vbCrLf
				strEvento = strEvento & "Grupo de usuários: " & Trim(tvwGruposUsuarios.SelectedItem.Tag) & vbCrLf
				strEvento = strEvento & "Nome: " & Trim(rs("nmGrupoUsuarios").Value) & vbCrLf
				strEvento = strEvento & "Descrição: " & Trim(rs("dsGrupoUsuarios").Value)

				strEvento = supDuplicaApostrofo(strEvento)

				rs.Close()

				If Not supLogAtualizacao("GruposUsuarios", strEvento) Then
					supRollback()
					GoTo Fim
				End If

				' Memberships go first, so that the NOT EXISTS filters below see the members of
				' this group as having no group left.
				If Not supExecutaSQL("DELETE FROM GrupoUsuarios_Usuario WHERE cdGrupoUsuarios = " & tvwGruposUsuarios.SelectedItem.Tag, 512, Nothing) Then
					supRollback()
					GoTo Fim
				End If

				If Not supExecutaSQL("DELETE FROM GrupoUsuarios WHERE cdGrupoUsuarios = " & tvwGruposUsuarios.SelectedItem.Tag, 512, Nothing) Then
					supRollback()
					GoTo Fim
				End If

				' For type 2 rows, the cdUsuario column (cdGrupoUsuario in HorarioAcesso) holds a
				' group code, so these three statements remove the group's own denied rights,
				' write/delete rights and access hours.
				If Not supExecutaSQL("DELETE FROM PermissaoNegada WHERE tpPermissao = " & 2 & " AND cdUsuario = " & tvwGruposUsuarios.SelectedItem.Tag, 512, Nothing) Then
					supRollback()
					GoTo Fim
				End If

				If Not supExecutaSQL("DELETE FROM PermissaoGravacaoExclusao WHERE tpPermissao = " & 2 & " AND cdUsuario = " & tvwGruposUsuarios.SelectedItem.Tag, 512, Nothing) Then
					supRollback()
					GoTo Fim
				End If

				If Not supExecutaSQL("DELETE FROM HorarioAcesso WHERE tpHorarioAcesso = " & 2 & " AND cdGrupoUsuario = " & tvwGruposUsuarios.SelectedItem.Tag, 512, Nothing) Then
					supRollback()
					GoTo Fim
				End If

				' Type 1 rows belong to users. Rows for any user with no membership left are
				' removed, which covers the former members and also any user that already had no
				' group.
				If Not supExecutaSQL("DELETE FROM PermissaoNegada WHERE tpPermissao = " & 1 & " AND NOT EXISTS (" &
														"  SELECT * FROM GrupoUsuarios_Usuario" &
														"  WHERE GrupoUsuarios_Usuario.cdUsuario = PermissaoNegada.cdUsuario" &
														" )", 512, Nothing) Then
					supRollback()
					GoTo Fim
				End If

				If Not supExecutaSQL("DELETE FROM PermissaoGravacaoExclusao WHERE tpPermissao = " & 1 & " AND NOT EXISTS (" &
														"  SELECT * FROM GrupoUsuarios_Usuario" &
														"  WHERE GrupoUsuarios_Usuario.cdUsuario = PermissaoGravacaoExclusao.cdUsuario" &
														" )", 512, Nothing) Then
					supRollback()
					GoTo Fim
				End If

				If Not supExecutaSQL("DELETE FROM HorarioAcesso WHERE tpHorarioAcesso = " & 1 & " AND NOT EXISTS (" &
														"  SELECT * FROM GrupoUsuarios_Usuario" &
														"  WHERE GrupoUsuarios_Usuario.cdUsuario = HorarioAcesso.cdGrupoUsuario" &
														" )", 512, Nothing) Then
					supRollback()
					GoTo Fim
				End If

				' Each user now without a group gets its own log entry before the single DELETE
				' below removes them all together.
				If Not supConsultaSQL("SELECT cdUsuario, nmUsuario, nmCompletoUsuario, nrCPFCGC, nrMatricula" &
														" FROM Usuario" &
														" WHERE NOT EXISTS (" &
														"  SELECT * FROM GrupoUsuarios_Usuario" &
														"  WHERE GrupoUsuarios_Usuario.cdUsuario = Usuario.cdUsuario" &
														" )", 512, Nothing, rsUsuarios) Then
					supRollback()
					GoTo Fim
				End If

				Do While Not rsUsuarios.EOF
					strEvento = "Tipo de serviço: Remoção de usuário" & vbCrLf
					strEvento = strEvento & "Usuário: " & Trim(rsUsuarios("cdUsuario").Value) & vbCrLf
					strEvento = strEvento & "Nome abreviado: " & Trim(rsUsuarios("nmUsuario").Value) & vbCrLf
					strEvento = strEvento & "Nome completo: " & Trim(rsUsuarios("nmCompletoUsuario").Value) & vbCrLf
					' A positive number is shown as a CPF and a negative one as a CNPJ of its
					' absolute value. For example, 12345678901 gives "123.456.789-01" and
					' -12345678000195 gives "12.345.678/0001-95".
					strEvento = strEvento & "CPF/CNPJ: " & Trim(If(supIsNull(rsUsuarios("nrCPFCGC")), "", If(rsUsuarios("nrCPFCGC").Value > 0, VB6Methods.Format6(rsUsuarios("nrCPFCGC").Value, "000\.000\.000\-00", 0, 0), VB6Methods.Format6(VB6Methods.Abs6(rsUsuarios("nrCPFCGC").Value), "00\.000\.000/0000-00", 0, 0)))) & vbCrLf
					strEvento = strEvento & "Matrícula: " & Trim(If(supIsNull(rsUsuarios("nrMatricula")), "", rsUsuarios("nrMatricula").Value))

					strEvento = supDuplicaApostrofo(strEvento)

					If Not supLogAtualizacao("GruposUsuarios", strEvento) Then
						rsUsuarios.Close()
						supRollback()
						GoTo Fim
					End If

					rsUsuarios.MoveNext()
				Loop

				rsUsuarios.Close()

				If Not supExecutaSQL("DELETE FROM Usuario" &
														" WHERE NOT EXISTS (" &
														"  SELECT * FROM GrupoUsuarios_Usuario" &
														"  WHERE GrupoUsuarios_Usuario.cdUsuario = Usuario.cdusuario" &
														" )", 512, Nothing) Then
					supRollback()
					GoTo Fim
				End If

				' Runs before commit so that a failure can still undo the whole deletion.
				If Not VerificaIntegridade("Não é possível remover") Then
					supRollback()
					GoTo Fim
				End If

				For Each vlUsuario In clnUsuariosCompativeis
					If Not zzzEventoExclui(2, 1, vlUsuario) Then
						supRollback()
						GoTo Fim
					End If
				Next

				If Not zzzEventoExclui(2, 2, Val(tvwGruposUsuarios.SelectedItem.Tag)) Then
					supRollback()
					GoTo Fim
				End If

				supCommitTrans()

				Dim glfNode As Object
				' The next sibling group is preferred, and the previous one when the deleted group
				' was last.
				If tvwGruposUsuarios.SelectedItem.Next Is Nothing Then
					glfNode = tvwGruposUsuarios.SelectedItem.Previous
				Else
					glfNode = tvwGruposUsuarios.SelectedItem.Next
				End If

				tvwGruposUsuarios.Nodes.Remove(tvwGruposUsuarios.SelectedItem.Key)
				' Refreshes the form for the new node before making it the tree's selection.
				tvwGruposUsuarios_NodeClick(glfNode)
				tvwGruposUsuarios.SelectedItem = glfNode

			Else
				If glbGenericas.EmiteQuestionamento("Deseja realmente remover o usuário " & tvwGruposUsuarios.SelectedItem.Text & "?", vbYesNo Or vbQuestion) = vbNo Then
					Exit Sub
				End If

				If Not supVerificaAutorizacao(mnuGrupoUsuarios, BOTAO_EXCLUI) Then
					Exit Sub
				End If

				supMouseHourglass()
				supBeginTrans()

				' Only this one user gets events in this branch, because no other user can be
				' deleted here.
				If Not zzzEventoExclui(1, 1, Val(tvwGruposUsuarios.SelectedItem.Tag)) Then
					supRollback()
					GoTo Fim
				End If

				' Removes only the link to the parent group node; if this DELETE fails, the Else
				' at the end of this block rolls back.
				If supExecutaSQL("DELETE FROM GrupoUsuarios_Usuario" &
										" WHERE cdGrupoUsuarios = " & tvwGruposUsuarios.SelectedItem.Parent.Tag &
										" AND cdUsuario = " & tvwGruposUsuarios.SelectedItem.Tag, 512, Nothing) Then
					If Not supConsultaSQL("SELECT * FROM GrupoUsuarios_Usuario WHERE cdUsuario = " & tvwGruposUsuarios.SelectedItem.Tag,
															512, Nothing, rsGrupos) Then
						supRollback()
						GoTo Fim
					End If

					' EOF on the first read means the user belongs to no other group, so the user
					' record itself must go.
					Dim inSemGrupo As Boolean = rsGrupos.EOF
					rsGrupos.Close()

					If inSemGrupo Then

						' Clears the user's type 1 rights while the user row still exists.
						If Not zzzLimpaPermissoes(tvwGruposUsuarios.SelectedItem.Tag, 1) Then
							supRollback()
							GoTo Fim
						End If

						If Not supConsultaSQL("SELECT nmCompletoUsuario, nrCPFCGC, nmUsuario, cdArquivoTermo, nrMatricula" &
																" FROM Usuario WHERE cdUsuario = " & tvwGruposUsuarios.SelectedItem.Tag,
																512, Nothing, rs) Then
							supRollback()
							GoTo Fim
						End If

						' Appending "" lets Val turn a Null term-file code into 0, so users with
						' no stored term skip the file deletion.
						If Val(rs("cdArquivoTermo").Value & "") > 0 Then
							If Not supExcluiArquivoBanco(rs("cdArquivoTermo").Value) Then
								rs.Close()
								supRollback()
								GoTo Fim
							End If
						End If

						strEvento = "Tipo de serviço: Remoção de usuário" & vbCrLf
						strEvento = strEvento & "Usuário: " & Trim(tvwGruposUsuarios.SelectedItem.Tag) & vbCrLf
						strEvento = strEvento & "Nome abreviado: " & Trim(rs("nmUsuario").Value) & vbCrLf
						strEvento = strEvento & "Nome completo: " & Trim(rs("nmCompletoUsuario").Value) & vbCrLf
						strEvento = strEvento & "CPF/CNPJ: " & Trim(If(supIsNull(rs("nrCPFCGC")), "", If(rs("nrCPFCGC").Value > 0, VB6Methods.Format6(rs("nrCPFCGC").Value, "000\.000\.000\-00", 0, 0), VB6Methods.Format6(VB6Methods.Abs6(rs("nrCPFCGC").Value), "00\.000\.000/0000-00", 0, 0)))) & vbCrLf
						strEvento = strEvento & "Matrícula: " & Trim(If(supIsNull(rs("nrMatricula")), "", rs("nrMatricula").Value))

						strEvento = supDuplicaApostrofo(strEvento)

						'Duplica os apóstrofes para gravar um apóstrofe
						rs.Close()

						If Not supLogAtualizacao("GruposUsuarios", strEvento) Then
							supRollback()
							GoTo Fim
						End If

						If Not supExecutaSQL("DELETE FROM Usuario WHERE cdUsuario = " & tvwGruposUsuarios.SelectedItem.Tag, 512, Nothing) Then
							supRollback()
							GoTo Fim
						End If
					End If

					' When the user still belongs to another group, only the membership delete is
					' checked here and then committed.
					If Not VerificaIntegridade("Não é possível remover") Then
						supRollback()
						GoTo Fim
					End If

					If Not zzzEventoExclui(2, 1, Val(tvwGruposUsuarios.SelectedItem.Tag)) Then
						supRollback()
						GoTo Fim
					End If

					supCommitTrans()

					Dim glfNode As Object
					' The next sibling is preferred, then the previous one, and the parent group
					' node when the user was its only child.
					If tvwGruposUsuarios.SelectedItem.Next Is Nothing Then
						If tvwGruposUsuarios.SelectedItem.Previous Is Nothing Then
							glfNode = tvwGruposUsuarios.SelectedItem.Parent
						Else
							glfNode = tvwGruposUsuarios.SelectedItem.Previous
						End If
					Else
						glfNode = tvwGruposUsuarios.SelectedItem.Next
					End If

					tvwGruposUsuarios.Nodes.Remove(tvwGruposUsuarios.SelectedItem.Key)
					tvwGruposUsuarios_NodeClick(glfNode)
					tvwGruposUsuarios.SelectedItem = glfNode
				Else
					supRollback()
				End If
			End If

' Every failure path reaches this label after its rollback, so the hourglass pointer is always
' restored.
Fim:
			supMouseDefault()

		Catch ex As Exception
			' supTrataErro decides whether to break into the debugger with Stop; the pointer is
			' restored in either case.
			If supTrataErro(Err, "") Then
				Stop
			End If
			supMouseDefault()
		End Try

	End Sub

	Sub sbbButtonBar_Grava()
		Try
			' Deletion tests the parent's Key, but this picks the save routine by the parent
			' node's displayed text.
			If glfNodeAnterior.Parent.Text = "Grupos de usuários" Then
				zzzGravaGrupoUsuarios()
			Else
				zzzGravaUsuario()
			End If
		Catch ex As Exception
			If supTrataErro(Err, "") Then
				Stop
			End If
		End Try
	End Sub

End Class
