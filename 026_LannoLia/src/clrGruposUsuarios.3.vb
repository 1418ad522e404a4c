' Creates a new user row with a free numeric code, links it to a user group, copies that group's
' denied options, write/delete permissions and access hours to it, and writes an audit log entry.
' NovoUsuario opens its own transaction only when none is already open (glbInTransacao). It calls
' the parEventoInclui callback once before the inserts and once after them, and either call can
' veto. Every failure path rolls back that local transaction and returns 0, while success commits
' it and returns the new code. ChamaEventoAltera is a thin instance wrapper whose signature
' matches the callback type.
Imports System.Drawing

Imports VBLibrary
Imports PrilaLio

Partial Public Class clrGruposUsuarios
	Inherits SUControlador
#Region "Rotinas públicas"
	''' <summary>
	''' Returns the new user code, or 0 on failure. parNumeracao &gt; 0 asks for exactly that code;
	''' 0 or less lets the method search a range chosen by glbGenericas.SiglaSistema.
	''' </summary>
	Public Shared Function NovoUsuario(ByVal parNumeracao As Short, ByVal parGrupoUsuario As Short,
	  ByVal parEventoInclui As Func(Of Short, Short, Short, Boolean)) As Short

		Dim sql As String = ""
		Dim rsPermissaoNegada As DAORecordset
		Dim rsPermissaoGravacaoExclusao As DAORecordset
		Dim rsHorarioAcesso As DAORecordset
		Dim cdMenorUsuarioLivre As Short
		Dim cdMaiorUsuarioLivre As Short
		Dim inSoNumeracaoLivre As Boolean
		Dim cdUsuarioLivre As Short

		Try
			' Read once so that, inside a caller's transaction, this method never begins, commits
			' or rolls back; the caller owns the outcome.
			Dim inTransacao As Boolean = glbInTransacao

			If parNumeracao > 0 Then
				cdMenorUsuarioLivre = parNumeracao
				cdMaiorUsuarioLivre = parNumeracao
			Else
				If glbGenericas.SiglaSistema = "CIcetil" Then
					cdMenorUsuarioLivre = 900
					cdMaiorUsuarioLivre = 949
				ElseIf glbGenericas.SiglaSistema = "IGcetil" Then
					cdMenorUsuarioLivre = 950
					cdMaiorUsuarioLivre = 999
				Else
					cdMenorUsuarioLivre = 1
					cdMaiorUsuarioLivre = 9999

					' Only the default 1–9999 range skips codes 900–999, which are the ranges the
					' two named systems use. An explicit parNumeracao is checked even inside that
					' band.
					inSoNumeracaoLivre = True
				End If
			End If

			' The While body always ends in a Return or in Exit While, so it runs once; the loop
			' only provides the Exit While jump to the commit.
			While True
				For cdUsuarioLivre = cdMenorUsuarioLivre To cdMaiorUsuarioLivre
					' A numeração está livre?
					If Not inSoNumeracaoLivre OrElse (cdUsuarioLivre < 900 OrElse cdUsuarioLivre > 999) Then
						' A code is free only if no row has that code and no row already has the
						' name NOVO<code>, since the insert below would reuse that name.
						sql = "SELECT cdUsuario FROM Usuario"
						sql = sql & " WHERE cdUsuario = " & cdUsuarioLivre & " OR nmUsuario = 'NOVO" & cdUsuarioLivre & "'"
						If Not supExisteSQL(sql, 512, Nothing) Then
							Exit For
						End If
					End If
				Next

				' When no free code is found, For leaves cdUsuarioLivre one past the upper bound.
				' For example, parNumeracao = 37 that is taken ends at 38 > 37, and the equal
				' bounds select the "code unavailable" message.
				If cdUsuarioLivre > cdMaiorUsuarioLivre Then
					If cdMenorUsuarioLivre = cdMaiorUsuarioLivre Then
						supSMsgBox("Não é possível incluir um novo usuário; o código do usuário não está mais disponível ou" &
						  " haveria duplicação do nome do usuário.",
						  MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation)
					Else
						supSMsgBox("Não é possível incluir um novo usuário; o limite máximo (" & cdMaiorUsuarioLivre &
						  ") foi alcançado.",
						  MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation)
					End If

					Return 0
				End If

				' Inclui o usuário.
				If Not inTransacao Then
					supBeginTrans()
				End If

				' A Nothing callback gives Nothing here, which If treats as False, so the insert
				' goes ahead. A callback returning False rolls back and returns 0.
				If Not parEventoInclui?.Invoke(1, 1, cdUsuarioLivre) Then
					If Not inTransacao Then
						supRollback()
					End If

					Return 0
				End If

				' Most columns get fixed defaults. The name is NOVO<code>, the full name is "Novo
				' usuário <code>", and the enrolment text is literal.
				sql = "INSERT INTO Usuario ("
				sql = sql & "  cdUsuario"
				sql = sql & ", nmUsuario"
				sql = sql & ", nmCompletoUsuario"
				sql = sql & ", nmUsuarioAcessoIntegrado"
				sql = sql & ", nrMatricula"
				sql = sql & ", dsSenha"
				sql = sql & ", dsEmail"
				sql = sql & ", nrCelular"
				sql = sql & ", nrDiasExpiracao"
				sql = sql & ", inTempoProtecaoTela"
				sql = sql & ", inMenuLateral"
				sql = sql & ", inPlanilha"
				sql = sql & ", inEnterTabAtivo"
				sql = sql & ", inTipoConsulta"
				sql = sql & ", inSubstituiArquivo"
				sql = sql & ", inAcessoIntegrado"
				sql = sql & ", inIntegradoAD"
				sql = sql & ", inIntegradoGP"
				sql = sql & ", cdEmpresaGP"
				sql = sql & ", cdMatriculaGP"
				sql = sql & ", sqContratoGP"
				sql = sql & ", dsObservacoes"
				sql = sql & ", inIntegradoGD"
				sql = sql & ", dsTokenGD"
				sql = sql & ", cdAutorizador"
				sql = sql & ", cdArquivoTermo"
				sql = sql & ") VALUES (" & cdUsuarioLivre
				sql = sql & ", '" & "NOVO" & cdUsuarioLivre & "'"
				sql = sql & ", 'Novo usuário " & cdUsuarioLivre & "'"
				sql = sql & ", " & "NULL" ' nmUsuarioAcessoIntegrado
				sql = sql & ", '" & "matrícula" & "'"
				' The initial password value is built from the code and the same NOVO<code> text
				' used as the user name.
				sql = sql & ", '" & supCriptografaSenhaUsuarioForte(cdUsuarioLivre, "NOVO" & cdUsuarioLivre) & "'" ' dsSenha
				sql = sql & ", " & "NULL" ' dsEmail
				sql = sql & ", " & "NULL" ' nrCelular
				sql = sql & ", " & 0 ' nrDiasExpiracao
				sql = sql & ", " & 5 ' inTempoProtecaoTela
				sql = sql & ", " & -1 ' inMenuLateral
				sql = sql & ", " & 1 ' inPlanilha
				sql = sql & ", " & -1 ' inEnterTabAtivo
				sql = sql & ", " & 0 ' inTipoConsulta
				sql = sql & ", " & 0 ' inSubstituiArquivo
				sql = sql & ", " & 0 ' inAcessoIntegrado
				sql = sql & ", " & 0 ' inIntegradoAD
				sql = sql & ", " & 0 ' inIntegradoGP
				sql = sql & ", " & 0 ' cdEmpresaGP
				sql = sql & ", " & 0 ' cdMatriculaGP
				sql = sql & ", " & "NULL" ' sqContratoGP
				sql = sql & ", " & "NULL" ' dsObservacoes
				sql = sql & ", " & 0 ' inIntegradoGD
				sql = sql & ", " & "NULL" ' dsTokenGD
				sql = sql & ", " & 0 ' cdAutorizador
				sql = sql & ", " & 0 ' cdArquivoTermo
				sql = sql & ")"

				' A failed insert rolls back and returns 0.
				If Not supExecutaSQL(sql, 640, Nothing) Then

					If Not inTransacao Then
						supRollback()
					End If

					Return 0
				End If

				' Atualiza o cadastro de usuários por grupo.
				sql = "INSERT INTO GrupoUsuarios_Usuario (cdUsuario, cdGrupoUsuarios)"
				sql = sql & " VALUES (" & cdUsuarioLivre & ", " & parGrupoUsuario & ")"
				If Not supExecutaSQL(sql, 640, Nothing) Then

					If Not inTransacao Then
						supRollback()
					End If

					Return 0
				End If

				' Copia as permissões de acesso do grupo de usuários.
				sql = "SELECT chOpcao FROM PermissaoNegada WHERE tpPermissao = " & 2 & " AND cdUsuario = " & parGrupoUsuario
				If Not supConsultaSQL(sql, 512, Nothing, rsPermissaoNegada) Then
					If Not inTransacao Then
						supRollback()
					End If
					Return 0
				End If
				Do While Not rsPermissaoNegada.EOF
					' Single quotes in copied text are doubled so the value stays inside its SQL
					' string literal.
					sql = "INSERT INTO PermissaoNegada (cdUsuario, chOpcao, tpPermissao) VALUES (" & cdUsuarioLivre & ", '" & Replace(rsPermissaoNegada("chOpcao").Value & "", "'", "''") & "', " & 1 & ")"
					If Not supExecutaSQL(sql, 512, Nothing) Then
						' Each copy loop closes its recordset before any early return, as well as
						' after the loop ends.
						rsPermissaoNegada.Close()

						If Not inTransacao Then
							supRollback()
						End If

						Return 0
					End If
					rsPermissaoNegada.MoveNext()
				Loop
				rsPermissaoNegada.Close()

				sql = "SELECT chOpcao, inGravacaoNegada, inExclusaoNegada, inAutorizacao, cdUsuarioAutorizador, tpPermissao, tpAutorizador"
				sql = sql & " FROM PermissaoGravacaoExclusao"
				sql = sql & " WHERE tpPermissao = " & 2 & " And cdUsuario = " & parGrupoUsuario
				If Not supConsultaSQL(sql, 512, Nothing, rsPermissaoGravacaoExclusao) Then
					If Not inTransacao Then
						supRollback()
					End If
					Return 0
				End If
				Do While Not rsPermissaoGravacaoExclusao.EOF
					sql = "INSERT INTO PermissaoGravacaoExclusao ("
					sql = sql & " cdUsuario, chOpcao, inGravacaoNegada, inExclusaoNegada, inAutorizacao, cdUsuarioAutorizador, tpPermissao, tpAutorizador)"
					sql = sql & " VALUES (" & cdUsuarioLivre
					sql = sql & ", '" & Replace(rsPermissaoGravacaoExclusao("chOpcao").Value & "", "'", "''") & "'"
					sql = sql & ", '" & Replace(rsPermissaoGravacaoExclusao("inGravacaoNegada").Value & "", "'", "''") & "'"
					sql = sql & ", '" & Replace(rsPermissaoGravacaoExclusao("inExclusaoNegada").Value & "", "'", "''") & "'"
					sql = sql & ", " & rsPermissaoGravacaoExclusao("inAutorizacao").Value
					' Null authoriser fields are written as the SQL keyword NULL; otherwise the
					' raw value is appended unquoted.
					sql = sql & ", " & If(supIsNull(rsPermissaoGravacaoExclusao("cdUsuarioAutorizador")), "NULL", rsPermissaoGravacaoExclusao("cdUsuarioAutorizador").Value)
					sql = sql & ", " & 1
					sql = sql & ", " & If(supIsNull(rsPermissaoGravacaoExclusao("tpAutorizador")), "NULL", rsPermissaoGravacaoExclusao("tpAutorizador").Value)
					sql = sql & ")"
					If Not supExecutaSQL(sql, 512, Nothing) Then
						rsPermissaoGravacaoExclusao.Close()

						If Not inTransacao Then
							supRollback()
						End If

						Return 0
					End If
					rsPermissaoGravacaoExclusao.MoveNext()
				Loop
				rsPermissaoGravacaoExclusao.Close()

				' Copia o horário de acesso.
				sql = "SELECT vlHorarioAcesso, idDiaSemana FROM HorarioAcesso " &
				  "WHERE tpHorarioAcesso = " & 2 & " AND cdGrupoUsuario = " & parGrupoUsuario
				If Not supConsultaSQL(sql, 512, Nothing, rsHorarioAcesso) Then

					If Not inTransacao Then
						supRollback()
					End If

					Return 0
				End If
				Do While Not rsHorarioAcesso.EOF
					sql = "INSERT INTO HorarioAcesso (" & _
					  "tpHorarioAcesso, cdGrupoUsuario, vlHorarioAcesso, idDiaSemana" &
					  ") VALUES (" &
					  1 &
					  ", " & cdUsuarioLivre &
					  ", '" & Replace(rsHorarioAcesso("vlHorarioAcesso").Value & "", "'", "''") & "'" &
					  ", " & rsHorarioAcesso("idDiaSemana").Value &
					  ")"
					If Not supExecutaSQL(sql, 512, Nothing) Then
						rsHorarioAcesso.Close()

						If Not inTransacao Then
							supRollback()
						End If

						Return 0
					End If
					rsHorarioAcesso.MoveNext()
				Loop
				rsHorarioAcesso.Close()

				' The log text repeats the defaults written above. It is passed through
				' supDuplicaApostrofo before supLogAtualizacao, and a failed log write undoes the
				' whole inclusion.
				Dim cdLog As String = "Tipo de serviço: Inclusão de usuário" & vbNewLine

				cdLog = cdLog & "Usuário: " & cdUsuarioLivre & vbNewLine
				cdLog = cdLog & "Nome abreviado: " & "NOVO" & cdUsuarioLivre & vbNewLine
				cdLog = cdLog & "Nome completo: " & "Novo usuário " & cdUsuarioLivre & vbNewLine
				cdLog = cdLog & "CPF/CNPJ: " & "" & vbNewLine
				cdLog = cdLog & "Matrícula: " & "matrícula"
				cdLog = supDuplicaApostrofo(cdLog)

				If Not supLogAtualizacao("GruposUsuarios", cdLog) Then
					If Not inTransacao Then
						supRollback()
					End If

					Return 0
				End If

				' The second callback runs after every insert but before commit, so returning
				' False still rolls back a local transaction and returns 0.
				If Not parEventoInclui?.Invoke(2, 1, cdUsuarioLivre) Then
					If Not inTransacao Then
						supRollback()
					End If

					Return 0
				End If
				Exit While
			End While

			' A commit is reached only after every insert, the log write and both callbacks have
			' succeeded.
			If Not inTransacao Then
				supCommitTrans()
			End If

			Return cdUsuarioLivre

		Catch ex As Exception
			' Errors are routed to supTrataErro, and the debugger is broken into only when it
			' returns True. The method then returns 0 without calling supRollback.
			If supTrataErro(Err, "") Then
				Debugger.Break()
			End If

			Return 0
		End Try
	End Function

	''' <summary>
	''' Forwards to zzzEventoAltera unchanged. The (Short, Short, Short) As Boolean signature fits
	''' NovoUsuario's parEventoInclui parameter.
	''' </summary>
	Friend Function ChamaEventoAltera(ByVal parOperacao As Short, ByVal parTipo As Short, ByVal parCodigo As Short) As Boolean
		Return zzzEventoAltera(parOperacao, parTipo, parCodigo)
	End Function
#End Region
End Class
