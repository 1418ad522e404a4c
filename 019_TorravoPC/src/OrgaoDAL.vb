' Reads, writes and deletes rows of the Orgao table for an OrgaoBLL object, building each SQL
' statement as text and running it through the LannoLia helpers. Every method goes through the
' single container field glfOrgao, so each query replaces the rows left by the previous one, and a
' method relies only on what it loaded itself. funExisteOrgao fills the object from its row and
' also loads the linked SAJ forum. funAtualiza chooses between insert and update by first checking
' whether the key exists, and funProximoCodigo proposes the next free key. After Dispose the
' container is released and the instance should not be used again.
Option Strict Off
Option Explicit On

Imports LannoLia.modSUCollection

Friend Class OrgaoDAL
	Implements IDisposable
	
	
	''' <summary>
	''' ''''''''''''''''''''''''''''''''
	''' Variaveis locais 'Static'    '
	''' ''''''''''''''''''''''''''''''''
	''' </summary>
	''' <remarks></remarks>
	Private glfOrgao As New LannoLia.clsContainer ' Dados para o Orgao
	
	''' <summary>
	''' ''''''''''''''''''''''''''''''''''''''''''''''
	''' Carga de dados de Orgao '
	''' ''''''''''''''''''''''''''''''''''''''''''''''
	''' </summary>
	''' <param name="parobjOrgao"></param>
	''' <param name="parOutErro"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function funExisteOrgao(ByVal parobjOrgao As OrgaoBLL, ByRef parOutErro As Boolean) As Boolean
		
		' *************************
		' Declaraçao de variaveis
		' *************************
		Dim lstrSQL As String
		
		' The flag is cleared first, so False with parOutErro clear means no row, while False with
		' parOutErro set means a failed query or a failed forum lookup.
		parOutErro = False
		
		On Error GoTo err_funExisteOrgao
		
		' *************************
		' Inicializaçao de variaveis
		' *************************
		funExisteOrgao = False
		lstrSQL = "SELECT * FROM Orgao"
		
		' Only positive codes are searched; zero or a negative code returns False at once without
		' flagging an error. For example, cdOrgao 7 gives SELECT * FROM Orgao WHERE cdOrgao = 7.
		If parobjOrgao.cdOrgao > 0 Then
			lstrSQL = lstrSQL & " WHERE cdOrgao = " & parobjOrgao.cdOrgao
		Else
			Exit Function
		End If
		
		' A failed load falls into the Else branch, where the error label sets parOutErro; an
		' empty result only returns False.
		If glfOrgao.LoadFromSQL(lstrSQL, LannoLia.modSUSQL.glbDataBaseODBC, 0, False) Then
			If glfOrgao.EOF Then
				Exit Function
			End If
			
			With parobjOrgao
				.dsOrgao = glfOrgao.FieldByName("dsOrgao").AsString
				.nrInstancia = glfOrgao.FieldByName("nrInstancia").AsInteger
				.dsEmail = glfOrgao.FieldByName("dsEmail").AsString
				.dsHomePage = glfOrgao.FieldByName("dsHomePage").AsString
				' Whenever a row is found a new forum object is attached, even if the row has no
				' forum code, so SAJ_Foro never keeps data from an earlier load.
				.SAJ_Foro = New SAJ_ForoBLL
				If glfOrgao.FieldByName("cdForoSAJ").AsLong > 0 Then
					Call .SAJ_Foro.subCarregaForo(glfOrgao.FieldByName("cdForoSAJ").AsInteger, "")
					' A forum code that does not resolve is treated as an error; if the lookup
					' reports an error through parOutErro, the function returns False with the
					' flag kept.
					If Not .SAJ_Foro.funExisteForo(parOutErro) Then
						GoTo err_funExisteOrgao
					End If
					If parOutErro Then
						Exit Function
					End If
				End If
			End With
			
			funExisteOrgao = True
			
		Else
err_funExisteOrgao: 
			parOutErro = True
			Exit Function
		End If
		
	End Function
	
	''' <summary>
	''' ''''''''''''''''''''''''''''''''''
	''' Metodo de atualizaçao de Orgao '
	''' ''''''''''''''''''''''''''''''''''
	''' </summary>
	''' <param name="parobjOrgao"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function funAtualiza(ByVal parobjOrgao As OrgaoBLL) As Boolean
		
		' *************************
		' Declaraçao de variaveis
		' *************************
		Dim lstrSQL As String
		
		' *************************
		' Inicializaçao de variaveis
		' *************************
		funAtualiza = False
		
		' Only a zero code is rejected. The key is written explicitly in the INSERT, so the caller
		' must supply it, for example from funProximoCodigo.
		If parobjOrgao.cdOrgao = 0 Then
			Exit Function
		End If
		
		lstrSQL = "SELECT cdOrgao"
		lstrSQL = lstrSQL & " FROM Orgao"
		lstrSQL = lstrSQL & " WHERE cdOrgao = " & parobjOrgao.cdOrgao
		
		' The existence check picks the statement: no row means INSERT with the caller's key, and
		' a row means UPDATE of that key. If the check itself fails, nothing is written and the
		' result is False.
		If glfOrgao.LoadFromSQL(lstrSQL, LannoLia.modSUSQL.glbDataBaseODBC, 0, False) Then
			If glfOrgao.EOF Then
				' *************************
				' Inclusao
				' *************************
				lstrSQL = "INSERT INTO Orgao "
				lstrSQL = lstrSQL & "(cdOrgao"
				lstrSQL = lstrSQL & ", dsOrgao"
				lstrSQL = lstrSQL & ", nrInstancia"
				lstrSQL = lstrSQL & ", dsEmail"
				lstrSQL = lstrSQL & ", dsHomePage"
				lstrSQL = lstrSQL & ", cdForoSAJ"
				lstrSQL = lstrSQL & ")"
				lstrSQL = lstrSQL & " VALUES "
				lstrSQL = lstrSQL & "(" & parobjOrgao.cdOrgao
				' Single quotes are doubled so the text stays one SQL literal; a'b is sent as
				' 'a''b'.
				lstrSQL = lstrSQL & ", '" & Replace(parobjOrgao.dsOrgao, "'", "''") & "'"
				lstrSQL = lstrSQL & ", " & parobjOrgao.nrInstancia
				' An e-mail or home page that is empty or only spaces is stored as NULL rather
				' than as an empty string.
				lstrSQL = lstrSQL & ", " & If(Trim(parobjOrgao.dsEmail) = "", "NULL", "'" & Replace(parobjOrgao.dsEmail, "'", "''") & "'")
				lstrSQL = lstrSQL & ", " & If(Trim(parobjOrgao.dsHomePage) = "", "NULL", "'" & Replace(parobjOrgao.dsHomePage, "'", "''") & "'")
				' A forum code whose Val is 0 becomes NULL; any other value is written as it is.
				lstrSQL = lstrSQL & ", " & If(Val(parobjOrgao.cdForoSAJ) = 0, "NULL", CObj(parobjOrgao.cdForoSAJ))
				lstrSQL = lstrSQL & ")"
			Else
				' *************************
				' Alteracao
				' *************************
				lstrSQL = "UPDATE Orgao"
				lstrSQL = lstrSQL & " SET dsOrgao = '" & Replace(parobjOrgao.dsOrgao, "'", "''") & "'"
				lstrSQL = lstrSQL & "   , nrInstancia = " & parobjOrgao.nrInstancia
				lstrSQL = lstrSQL & "   , dsEmail = " & If(Trim(parobjOrgao.dsEmail) = "", "NULL", "'" & Replace(parobjOrgao.dsEmail, "'", "''") & "'")
				lstrSQL = lstrSQL & "   , dsHomePage = " & If(Trim(parobjOrgao.dsHomePage) = "", "NULL", "'" & Replace(parobjOrgao.dsHomePage, "'", "''") & "'")
				lstrSQL = lstrSQL & "   , cdForoSAJ = " & If(Val(parobjOrgao.cdForoSAJ) = 0, "NULL", CObj(parobjOrgao.cdForoSAJ))
				lstrSQL = lstrSQL & " WHERE cdOrgao = " & parobjOrgao.cdOrgao
			End If
			
			' A return of -1 from supCreateRecordset is what this class treats as success, here
			' and in funExclui.
			If LannoLia.modSUSQL.supCreateRecordset(lstrSQL, 512, LannoLia.modTALMERIA.glbDatabase, LannoLia.modSUSQL.glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, LannoLia.modSUSQL.glbPlataforma) = -1 Then
				funAtualiza = True
			End If
		End If
		
	End Function
	
	''' <summary>
	''' ''''''''''''''''''''''''''''''''''
	''' Metodo de exclusao de Orgao '
	''' ''''''''''''''''''''''''''''''''''
	''' </summary>
	''' <param name="parobjOrgao"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function funExclui(ByVal parobjOrgao As OrgaoBLL) As Boolean
		
		' *************************
		' // Delecao do registro
		' *************************
		If LannoLia.modSUSQL.supCreateRecordset("DELETE FROM Orgao WHERE cdOrgao = " & parobjOrgao.cdOrgao, 512, LannoLia.modTALMERIA.glbDatabase, LannoLia.modSUSQL.glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, LannoLia.modSUSQL.glbPlataforma) <> -1 Then
			' Any result other than -1 is reported as failure. The code is not checked first, so a
			' zero code still sends a DELETE.
			funExclui = False
		Else
			funExclui = True
		End If
	End Function
	
	''' <summary>
	''' ''''''''''''''''''''''''''''''''''''''''''''
	'''  Funçao de retorno de proximo codigo de Orgao '
	''' ''''''''''''''''''''''''''''''''''''''''''''
	''' </summary>
	''' <param name="parobjOrgao"></param>
	''' <param name="parOutErro"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function funProximoCodigo(ByVal parobjOrgao As OrgaoBLL, ByRef parOutErro As Boolean) As Short
		
		' *************************
		' Declaraçao de variaveis
		' *************************
		Dim lstrSQL As String
		Dim lintProximoCodigo As Short
		
		' *************************
		' Inicializaçao de variaveis
		' *************************
		funProximoCodigo = 0
		
		' *********************************
		' Recupera ultimo codigo utilizado
		' *********************************
		lstrSQL = "SELECT TOP 1 cdOrgao FROM Orgao ORDER BY cdOrgao DESC"
		
		If glfOrgao.LoadFromSQL(lstrSQL, LannoLia.modSUSQL.glbDataBaseODBC, 0, False) Then
			If Not (glfOrgao.EOF) Then
				' The next code is the highest code plus 1, so a highest code of 41 gives 42. Once
				' the highest code reaches 32767, assigning the sum to the Short raises an
				' overflow error.
				lintProximoCodigo = glfOrgao.FieldByName("cdOrgao").AsInteger + 1
				
				' The proposal is withheld when it equals the object's current code. With 42
				' proposed and cdOrgao 42 the result stays 0, as it does for an empty table.
				If lintProximoCodigo <> Val(parobjOrgao.cdOrgao) Then
					funProximoCodigo = lintProximoCodigo
				End If
			End If
		Else
			' Only a failed query sets parOutErro, and the flag is never cleared here, so the
			' caller must pass it in as False.
			parOutErro = True
		End If
		
	End Function
	
	Private Sub Class_Initialize_VB6()
		
	End Sub
	Public Sub New()
		MyBase.New()
		Class_Initialize_VB6()
	End Sub
	
	Private Sub Class_Terminate_VB6()
		
		glfOrgao = Nothing
		
	End Sub
	
	Public Overloads Sub Dispose() Implements IDisposable.Dispose
		Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub
	
	Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
		' Both Dispose paths run the same cleanup, releasing the shared container whatever the
		' disposing argument is.
		Class_Terminate_VB6()
	End Sub
End Class
