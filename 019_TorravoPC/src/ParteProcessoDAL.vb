' Loads and saves the link between a process and a person held in ParteProcesso. When loading, it
' also builds the related PessoaProcessoBLL, so the caller gets the whole chain in one call. A row
' is found either by its own idParteProcesso or by the cdProcesso and cdPessoa pair, while saving
' always looks the row up by the pair and then inserts or updates. Boolean columns are written
' with CInt, so True is stored as -1 and read back through CBool as any nonzero value.
Option Strict Off
Option Explicit On

Imports LannoLia.modSUCollection

Friend Class ParteProcessoDAL
	Implements IDisposable
	
	Private glfParteProcesso As New LannoLia.clsContainer ' Dados para o ParteProcesso
	
	
	''' <summary>
	''' ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	''' Funçao de verificacao defined do registro gravado em banco   '
	''' ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	''' </summary>
	''' <param name="parobjParteProcesso"></param>
	''' <param name="parOutErro"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function funExisteParteProcesso(ByVal parobjParteProcesso As ParteProcessoBLL, ByRef parOutErro As Boolean) As Boolean
		
		' *************************
		' Declaraçao de variaveis
		' *************************
		Dim lstrSQL As String
		
		' Clearing the flag first lets callers tell no match (False, flag clear) from a failed
		' query or failed nested load (False, flag set).
		parOutErro = False
		
		On Error GoTo err_funExisteParteProcesso
		
		' *************************
		' Inicializaçao de variaveis
		' *************************
		funExisteParteProcesso = False
		lstrSQL = "SELECT * FROM ParteProcesso"
		
		' The id takes priority. Without it both codes must be positive, otherwise the function
		' returns False with no error, as for id 0, cdProcesso 5 and cdPessoa 0.
		If parobjParteProcesso.idParteProcesso > 0 Then
			lstrSQL = lstrSQL & " WHERE idParteProcesso = " & parobjParteProcesso.idParteProcesso
		ElseIf (parobjParteProcesso.cdProcesso > 0 And parobjParteProcesso.cdPessoa > 0) Then 
			lstrSQL = lstrSQL & " WHERE cdProcesso = " & parobjParteProcesso.cdProcesso
			lstrSQL = lstrSQL & " AND cdPessoa = " & parobjParteProcesso.cdPessoa
		Else
			Exit Function
		End If
		
		If glfParteProcesso.LoadFromSQL(lstrSQL, LannoLia.modSUSQL.glbDataBaseODBC, 0, False) Then
			If glfParteProcesso.EOF Then
				Exit Function
			End If
			
			With parobjParteProcesso
				.idParteProcesso = glfParteProcesso.FieldByName("idParteProcesso").AsInteger
				' These columns are read as currency and turned into Boolean, so 0 is False and
				' any other value, including the -1 that funAtualiza writes for True, is True.
				.inAssJud = CBool(glfParteProcesso.FieldByName("inAssJud").AsCurrency)
				.inIntPen = CBool(glfParteProcesso.FieldByName("inIntPen").AsCurrency)
				.inRelPar = glfParteProcesso.FieldByName("inRelPar").AsInteger
				
				.PessoaProcesso = New PessoaProcessoBLL
				' The nested load takes its codes from the row, not from the object, and a missing
				' PessoaProcesso record sends control to the error label.
				Call .PessoaProcesso.subCarregaPessoaProcesso(glfParteProcesso.FieldByName("cdProcesso").AsInteger, glfParteProcesso.FieldByName("cdPessoa").AsInteger, 0, False, False)
				If .PessoaProcesso.funExistePessoaProcesso(parOutErro) Then
					If parOutErro Then
						Exit Function
					End If
				Else
					GoTo err_funExisteParteProcesso
				End If
				
			End With
			
			funExisteParteProcesso = True
			
		Else
err_funExisteParteProcesso: 
			parOutErro = True
			Exit Function
		End If
		
	End Function
	
	''' <summary>
	''' ''''''''''''''''''''''''''''''''''''''''
	''' Funçao de atualizacao de ParteProcesso    '
	''' ''''''''''''''''''''''''''''''''''''''''
	''' </summary>
	''' <param name="parobjParteProcesso"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function funAtualiza(ByVal parobjParteProcesso As ParteProcessoBLL) As Boolean
		
		' *************************
		' Declaraçao de variaveis
		' *************************
		Dim lstrSQL As String
		
		' *************************
		' Inicializaçao de variaveis
		' *************************
		funAtualiza = False
		
		lstrSQL = "SELECT idParteProcesso"
		lstrSQL = lstrSQL & " FROM ParteProcesso"
		' The lookup uses only the pair, even when the object already carries an idParteProcesso,
		' and the codes are not checked for being positive.
		lstrSQL = lstrSQL & " WHERE cdProcesso = " & parobjParteProcesso.cdProcesso
		lstrSQL = lstrSQL & " AND cdPessoa = " & parobjParteProcesso.cdPessoa
		
		If glfParteProcesso.LoadFromSQL(lstrSQL, LannoLia.modSUSQL.glbDataBaseODBC, 0, False) Then
			' No matching row means INSERT, and idParteProcesso is left out of the column list.
			If glfParteProcesso.EOF Then
				' *************************
				' Inclusao
				' *************************
				lstrSQL = "INSERT INTO ParteProcesso "
				lstrSQL = lstrSQL & "(cdProcesso"
				lstrSQL = lstrSQL & ", cdPessoa"
				lstrSQL = lstrSQL & ", inAssJud"
				lstrSQL = lstrSQL & ", inIntPen"
				lstrSQL = lstrSQL & ", inRelPar)"
				lstrSQL = lstrSQL & " VALUES "
				lstrSQL = lstrSQL & "(" & parobjParteProcesso.cdProcesso
				lstrSQL = lstrSQL & ", " & parobjParteProcesso.cdPessoa
				' CInt of a Boolean gives -1 for True and 0 for False, so these columns receive -1
				' or 0.
				lstrSQL = lstrSQL & ", " & CInt(parobjParteProcesso.inAssJud)
				lstrSQL = lstrSQL & ", " & CInt(parobjParteProcesso.inIntPen)
				lstrSQL = lstrSQL & ", " & parobjParteProcesso.inRelPar
				lstrSQL = lstrSQL & ")"
			Else
				' *************************
				' Alteracao
				' *************************
				lstrSQL = "UPDATE ParteProcesso"
				lstrSQL = lstrSQL & " SET inAssJud = " & CInt(parobjParteProcesso.inAssJud)
				lstrSQL = lstrSQL & ", inIntPen = " & CInt(parobjParteProcesso.inIntPen)
				lstrSQL = lstrSQL & ", inRelPar = " & parobjParteProcesso.inRelPar
				' The key comes from the row still held in glfParteProcesso from the lookup above,
				' so no other query may use the container between the two steps.
				lstrSQL = lstrSQL & " WHERE idParteProcesso = " & glfParteProcesso.FieldByName("idParteProcesso").AsInteger
			End If
			
			' A return of -1 counts as success; a failed lookup also returns False without writing
			' anything.
			If LannoLia.modSUSQL.supCreateRecordset(lstrSQL, 512, LannoLia.modTALMERIA.glbDatabase, LannoLia.modSUSQL.glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, LannoLia.modSUSQL.glbPlataforma) = -1 Then
				funAtualiza = True
			End If
			
		End If
		
	End Function
	
	Private Sub Class_Initialize_VB6()
		
	End Sub
	Public Sub New()
		MyBase.New()
		Class_Initialize_VB6()
	End Sub
	
	Private Sub Class_Terminate_VB6()
		
		glfParteProcesso = Nothing
		
	End Sub
	
	Public Overloads Sub Dispose() Implements IDisposable.Dispose
		Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub
	
	Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
		Class_Terminate_VB6()
	End Sub
End Class
