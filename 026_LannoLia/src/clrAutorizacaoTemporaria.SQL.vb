' Builds SQL text for temporary authorizations, their per-user menu options and their users, and
' for write/delete permissions and users. Each statement goes to supExecutaSQL, supExisteSQL,
' supValorSQL or the caller's clsContainer through LoadFromSQL, always with 512 and Nothing. The
' Boolean or string that comes back is passed straight through. Text keys pass through
' supSQLString, while Short and Integer values are appended as plain decimal text. The methods
' share no state, and none of them calls another.
Imports VBLibrary

Partial Public Class clrAutorizacaoTemporaria

	''' <summary>
	''' Removes only the header row; rows in AutorizacaoTemporaria_Menu and
	''' AutorizacaoTemporaria_Usuario with the same cdAutorizacao stay unless their own delete
	''' methods are also called, since nothing here cascades.
	''' </summary>
	Friend Function xxxApaga_AutorizacaoTemporaria(ByVal parcdAutorizacao As String) As Boolean
		Return supExecutaSQL("DELETE FROM AutorizacaoTemporaria" &
							  " WHERE cdAutorizacao = " & supSQLString(parcdAutorizacao), 512, Nothing)
	End Function
	''' <summary>
	''' Clears the menu rows of the authorization for every user at once, not for a single
	''' cdUsuario.
	''' </summary>
	Friend Function xxxApaga_AutorizacaoTemporaria_Menu(ByVal parcdAutorizacao As String) As Boolean
		Return supExecutaSQL("DELETE FROM AutorizacaoTemporaria_Menu" &
							  " WHERE cdAutorizacao = " & supSQLString(parcdAutorizacao), 512, Nothing)
	End Function
	''' <summary>
	''' Removes all user rows linked to the authorization, whatever their cdUsuario.
	''' </summary>
	Friend Function xxxApaga_AutorizacaoTemporaria_Usuario(ByVal parcdAutorizacao As String) As Boolean
		Return supExecutaSQL("DELETE FROM AutorizacaoTemporaria_Usuario" &
							  " WHERE cdAutorizacao = " & supSQLString(parcdAutorizacao), 512, Nothing)
	End Function
	''' <summary>
	''' Loads every column of the header row into parRetorno, so the caller reads the result from
	''' the container, not from the return value.
	''' </summary>
	Friend Function xxxConsulta_AutorizacaoTemporaria(ByVal parcdAutorizacao As String, ByVal parRetorno As clsContainer) As Boolean

		Dim strSQL As String

		strSQL = "SELECT * FROM AutorizacaoTemporaria"
		strSQL = strSQL & " WHERE cdAutorizacao = " & supSQLString(parcdAutorizacao)

		Return parRetorno.LoadFromSQL(strSQL, Nothing, 512, False)

	End Function
	''' <summary>
	''' Narrows the menu rows to one user, e.g. parcdUsuario 7 appends " AND cdUsuario = 7".
	''' </summary>
	Friend Function xxxConsulta_AutorizacaoTemporaria_Menu(ByVal parcdAutorizacao As String, ByVal parcdUsuario As Short, ByVal parRetorno As clsContainer) As Boolean

		Dim strSQL As String

		strSQL = "SELECT * FROM AutorizacaoTemporaria_Menu"
		strSQL = strSQL & " WHERE cdAutorizacao = " & supSQLString(parcdAutorizacao)
		strSQL = strSQL & " AND cdUsuario = " & parcdUsuario

		Return parRetorno.LoadFromSQL(strSQL, Nothing, 512, False)

	End Function
	''' <summary>
	''' Adds the option key to the user filter above, so the result holds only that user's rows for
	''' that single chOpcao.
	''' </summary>
	Friend Function xxxConsulta_AutorizacaoTemporaria_Menu_Por_chOpcao(ByVal parcdAutorizacao As String, ByVal parcdUsuario As Short, ByVal parchOpcao As String, ByVal parRetorno As clsContainer) As Boolean

		Dim strSQL As String

		strSQL = "SELECT * FROM AutorizacaoTemporaria_Menu"
		strSQL = strSQL & " WHERE cdAutorizacao = " & supSQLString(parcdAutorizacao)
		strSQL = strSQL & " AND cdUsuario = " & parcdUsuario
		strSQL = strSQL & " AND chOpcao = " & supSQLString(parchOpcao)

		Return parRetorno.LoadFromSQL(strSQL, Nothing, 512, False)

	End Function
	''' <summary>
	''' Returns a short list (code, period and user name) instead of full rows.
	''' </summary>
	Friend Function xxxConsulta_AutorizacaoTemporaria_Por_Autorizador(ByVal parcdAutorizador As Short, ByVal parRetorno As clsContainer) As Boolean

		Dim strSQL As String

		strSQL = "SELECT cdAutorizacao, dtInicial, dtFinal, nmUsuario"
		strSQL = strSQL & " FROM AutorizacaoTemporaria"
		' An administrator gets no WHERE clause and so sees every authorization; anyone else, e.g.
		' autorizador 5, gets " WHERE cdAutorizador = 5" and sees only their own.
		If Not supUsuarioAdministrador(parcdAutorizador) Then
			strSQL = strSQL & " WHERE cdAutorizador = " & parcdAutorizador
		End If

		Return parRetorno.LoadFromSQL(strSQL, Nothing, 512, False)

	End Function
	Friend Function xxxConsulta_AutorizacaoTemporaria_Usuario(ByVal parcdAutorizacao As String, ByVal parRetorno As clsContainer) As Boolean

		Dim strSQL As String

		strSQL = "SELECT * FROM AutorizacaoTemporaria_Usuario"
		strSQL = strSQL & " WHERE cdAutorizacao = " & supSQLString(parcdAutorizacao)

		Return parRetorno.LoadFromSQL(strSQL, Nothing, 512, False)

	End Function
	''' <summary>
	''' The responsible authorizer in the query is always parcdAutorizador itself, so one number
	''' both selects the permissions and excludes that user's own rows.
	''' </summary>
	Friend Function xxxConsulta_PermissaoGravacaoExclusao(ByVal parcdAutorizador As Short, ByVal parRetorno As clsContainer) As Boolean

		Dim strSQL As String

		' recuperar todas as permissões de gravacao e exclusão de usuários subordinados ao informado
		strSQL = "SELECT tpPermissao, chOpcao, cdUsuario, inAutorizacaoGravacao, inAutorizacaoExclusao, inAutorizacao"
		strSQL = strSQL & " FROM PermissaoGravacaoExclusao"
		' Three OR'd branches, one each for general, write and delete authorization. A row matches
		' when its flag is set (inAutorizacao = -1, or the write/delete flag not NULL) and that
		' branch's authorizer column equals parcdAutorizador or is NULL.
		strSQL = strSQL & " WHERE ((inAutorizacao = -1"
		strSQL = strSQL & "  AND (cdUsuarioAutorizador = " & parcdAutorizador & " OR cdUsuarioAutorizador IS NULL)"
		strSQL = strSQL & " )"
		strSQL = strSQL & " OR (NOT inAutorizacaoGravacao IS NULL"
		strSQL = strSQL & "  AND (cdAutorizadorGravacao = " & parcdAutorizador & " OR cdAutorizadorGravacao IS NULL)"
		strSQL = strSQL & " )"
		strSQL = strSQL & " OR (NOT inAutorizacaoExclusao IS NULL"
		strSQL = strSQL & "  AND (cdAutorizadorExclusao = " & parcdAutorizador & " OR cdAutorizadorExclusao IS NULL)"
		strSQL = strSQL & " ))"
		' Drops the authorizer's own permissions. For authorizer 3, a row with inAutorizacao -1,
		' cdUsuarioAutorizador NULL and cdUsuario 8 is returned, but the same row with cdUsuario 3
		' is not.
		strSQL = strSQL & " AND cdUsuario <> " & parcdAutorizador
		With parRetorno
			Return .LoadFromSQL(strSQL, Nothing, 512, False)
		End With

	End Function
	''' <summary>
	''' Combines one user's write/delete permission for an option with any denied permission for the
	''' same user and option.
	''' </summary>
	Friend Function xxxConsulta_PermissaoGravacaoExclusao_FJ_PermissaoNegada(ByVal parcdUsuario As Short, ByVal parchOpcao As String, ByVal parRetorno As clsContainer) As Boolean

		Dim strSQL As String

		' recuperar todas as permissões de um usuário 
		strSQL = "SELECT PermissaoGravacaoExclusao.inGravacaoNegada,"
		strSQL = strSQL & " PermissaoGravacaoExclusao.inAutorizacaoGravacao,"								'| Existe 1 permissão de gravação/exclusão
		strSQL = strSQL & " PermissaoGravacaoExclusao.inExclusaoNegada,"
		strSQL = strSQL & " PermissaoGravacaoExclusao.inAutorizacaoExclusao,"		 	    				'| Existe 1 permissão de gravação/exclusão
		strSQL = strSQL & " PermissaoGravacaoExclusao.inAutorizacao,"									'| Existe 1 permissão de gravação/exclusão
		strSQL = strSQL & " PermissaoNegada.tpPermissao"
		strSQL = strSQL & " FROM PermissaoGravacaoExclusao"												'| Todas as permissões de gravação/exclusão de um usuário 
		' A FULL JOIN keeps rows found on only one side, with the other side's columns NULL. That
		' is why both the user and the option filters below test the column of each table with OR.
		strSQL = strSQL & " FULL JOIN PermissaoNegada"													'| Não existe para um usuário 
		strSQL = strSQL & " ON PermissaoGravacaoExclusao.cdUsuario =  PermissaoNegada.cdUsuario"
		strSQL = strSQL & " AND PermissaoNegada.chOpcao = PermissaoGravacaoExclusao.chOpcao"
		strSQL = strSQL & " WHERE (PermissaoGravacaoExclusao.cdUsuario = " & parcdUsuario
		strSQL = strSQL & " OR PermissaoNegada.cdUsuario = " & parcdUsuario & ")"
		strSQL = strSQL & " AND (PermissaoNegada.chOpcao = " & supSQLString(parchOpcao)
		strSQL = strSQL & " OR PermissaoGravacaoExclusao.chOpcao = " & supSQLString(parchOpcao) & ")"

		Return parRetorno.LoadFromSQL(strSQL, Nothing, 512, False)

	End Function
	''' <summary>
	''' Reads the code, full name and short name of one user into parRetorno.
	''' </summary>
	Friend Function xxxConsulta_Usuario(ByVal parcdUsuario As Short, ByVal parRetorno As clsContainer) As Boolean

		Dim strSQL As String

		strSQL = "SELECT cdUsuario, nmCompletoUsuario, nmUsuario"
		strSQL = strSQL & " FROM Usuario"
		strSQL = strSQL & " WHERE cdUsuario = " & parcdUsuario

		Return parRetorno.LoadFromSQL(strSQL, Nothing, 512, False)

	End Function
	''' <summary>
	''' Matches both the key and the authorizer, so an authorization created by someone else gives
	''' False.
	''' </summary>
	Friend Function xxxExiste_AutorizacaoTemporaria_cdAutorizacao(ByVal parcdAutorizacao As String, ByVal parcdAutorizador As Short) As Boolean

		Dim strSQL As String

		strSQL = "SELECT cdAutorizacao"
		strSQL = strSQL & " FROM AutorizacaoTemporaria"
		strSQL = strSQL & " WHERE cdAutorizacao = " & supSQLString(parcdAutorizacao)
		strSQL = strSQL & " AND cdAutorizador = " & parcdAutorizador

		Return supExisteSQL(strSQL, 512, Nothing)

	End Function
	Friend Function xxxInsere_AutorizacaoTemporaria(ByVal parcdAutorizacao As String, ByVal parnrVezesOriginal As Short, ByVal parnrVezesAtual As Short, ByVal parcdAutorizador As Short, ByVal pardtInicial As String, ByVal pardtFinal As String, ByVal pardsIntegridade As String, ByVal parnmUsuario As String, ByVal parnmCompletoUsuario As String) As Boolean

		' inEstado is always written as 0. nrVezesAtual of zero or less is stored as NULL (0 gives
		' NULL, 3 gives 3), while nrVezesOriginal is stored as given. Both dates are formatted by
		' Format6 as "MM/DD/YYYY HH:MM" and wrapped in single quotes.
		Return supExecutaSQL("INSERT INTO AutorizacaoTemporaria (cdAutorizacao, nrVezesOriginal, nrVezesAtual, cdAutorizador, inEstado, dtInicial, dtFinal, dsIntegridade, nmUsuario, nmCompletoUsuario)" & _
			" VALUES (" & supSQLString(parcdAutorizacao) & _
			", " & parnrVezesOriginal & _
			", " & If(parnrVezesAtual > 0, parnrVezesAtual, "NULL") & _
			", " & parcdAutorizador & _
			", 0" & _
			", '" & VB6Methods.Format6(pardtInicial, "MM/DD/YYYY HH:MM", 0, 0) & "'" & _
			", '" & VB6Methods.Format6(pardtFinal, "MM/DD/YYYY HH:MM", 0, 0) & "'" & _
			", " & supSQLString(pardsIntegridade) & _
			", " & supSQLString(parnmUsuario) & _
			", " & supSQLString(parnmCompletoUsuario) & _
			")", 512, Nothing)

	End Function
	''' <summary>
	''' partpAutorizacao is written unchanged as a number, and the menu row is keyed by
	''' authorization, user and option.
	''' </summary>
	Friend Function xxxInsere_AutorizacaoTemporaria_Menu(ByVal parcdAutorizacao As String, ByVal parcdUsuario As Short, ByVal parchOpcao As String, ByVal partpAutorizacao As Integer) As Boolean

		Return supExecutaSQL("INSERT INTO AutorizacaoTemporaria_Menu (cdAutorizacao, cdUsuario, chOpcao, tpAutorizacao)" & _
			" VALUES (" & supSQLString(parcdAutorizacao) & _
			", " & parcdUsuario & _
			", " & supSQLString(parchOpcao) & _
			", " & partpAutorizacao & _
			")", 512, Nothing)

	End Function
	''' <summary>
	''' Copies the user's short and full names into the row alongside the codes, so a later read of
	''' AutorizacaoTemporaria_Usuario has them without going to Usuario.
	''' </summary>
	Friend Function xxxInsere_AutorizacaoTemporaria_Usuario(ByVal parcdAutorizacao As String, ByVal parcdUsuario As Short, ByVal parnmUsuario As String, ByVal parnmCompletoUsuario As String) As Boolean

		Return supExecutaSQL("INSERT INTO AutorizacaoTemporaria_Usuario (cdAutorizacao, cdUsuario, nmUsuario, nmCompletoUsuario)" & _
			" VALUES (" & supSQLString(parcdAutorizacao) & _
			", " & parcdUsuario & _
			", " & supSQLString(parnmUsuario) & _
			", " & supSQLString(parnmCompletoUsuario) & _
			")", 512, Nothing)

	End Function
	''' <summary>
	''' Passes the column name and an empty string to supValorSQL along with the query. The next
	''' method differs only in the column it reads.
	''' </summary>
	Friend Function xxxRetorna_Usuario_nmCompletoUsuario(ByVal parcdUsuario As Short) As String
		Return supValorSQL("SELECT nmCompletoUsuario FROM Usuario WHERE cdUsuario = " & parcdUsuario, 512, Nothing, "nmCompletoUsuario", "")
	End Function
	Friend Function xxxRetorna_Usuario_nmUsuario(ByVal parcdUsuario As Short) As String
		Return supValorSQL("SELECT nmUsuario FROM Usuario WHERE cdUsuario = " & parcdUsuario, 512, Nothing, "nmUsuario", "")
	End Function

End Class
