' Loads the PessoaProcesso row that matches a process code and a person code into a
' PessoaProcessoBLL. It then attaches a PessoaBLL and a TipoPessoaBLL for the person and person
' type named in that row. A nested lookup that finds nothing is treated as an error, so True means
' the row and both related records were found.
Option Strict Off
Option Explicit On

Imports LannoLia.modSUCollection

Friend Class PessoaProcessoDAL
	Implements IDisposable
	
	Private glfPessoaProcesso As New LannoLia.clsContainer ' Dados para o PessoaProcesso
	
	
	''' <summary>
	''' '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	''' Carga de auxiliar para relacionamento pesoa_processo '
	''' '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	''' </summary>
	''' <param name="parobjPessoaProcesso"></param>
	''' <param name="parOutErro"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function funExistePessoaProcesso(ByVal parobjPessoaProcesso As PessoaProcessoBLL, ByRef parOutErro As Boolean) As Boolean
		
		' *************************
		' Declaraçao de variaveis
		' *************************
		Dim lstrSQL As String
		
		parOutErro = False
		
		On Error GoTo err_funExistePessoaProcesso
		
		' *************************
		' Inicializaçao de variaveis
		' *************************
		funExistePessoaProcesso = False
		lstrSQL = "SELECT * FROM PessoaProcesso"
		lstrSQL = lstrSQL & " WHERE cdProcesso = " & parobjPessoaProcesso.cdProcesso
		lstrSQL = lstrSQL & " AND cdPessoa = " & parobjPessoaProcesso.cdPessoa
		
		If glfPessoaProcesso.LoadFromSQL(lstrSQL, LannoLia.modSUSQL.glbDataBaseODBC, 0, False) Then
			If glfPessoaProcesso.EOF Then
				Exit Function
			End If
			
			With parobjPessoaProcesso
				.cdProcesso = glfPessoaProcesso.FieldByName("cdProcesso").AsInteger
				' Only the value S makes these flags True; any other stored value gives False.
				.inPrincipalPessoa = glfPessoaProcesso.FieldByName("inPrincipalPessoa").AsString = "S"
				.inCliente = glfPessoaProcesso.FieldByName("inCliente").AsString = "S"
				
				.Pessoa = New PessoaBLL
				' The person object is seeded with the code from the row and empty values for the
				' rest before its existence check runs; a check that returns False jumps to the
				' error label.
				Call .Pessoa.subCarregaPessoa(glfPessoaProcesso.FieldByName("cdPessoa").AsInteger, "", "", 0, #12/30/1899#, False)
				If .Pessoa.funExistePessoa(parOutErro) Then
					If parOutErro Then
						Exit Function
					End If
				Else
					GoTo err_funExistePessoaProcesso
				End If
				
				.TipoPessoa = New TipoPessoaBLL
				Call .TipoPessoa.subCarregaTipoPessoa(glfPessoaProcesso.FieldByName("inTipoPessoa").AsInteger, "")
				' The type lookup runs only after the person lookup succeeded. parOutErro is
				' checked again after a True result, since each nested call receives the same flag
				' by reference.
				If .TipoPessoa.funExisteTipoPessoa(parOutErro) Then
					If parOutErro Then
						Exit Function
					End If
				Else
					GoTo err_funExistePessoaProcesso
				End If
				
			End With
			
			funExistePessoaProcesso = True
			
		Else
err_funExistePessoaProcesso: 
			parOutErro = True
			Exit Function
		End If
		
	End Function
	
	Private Sub Class_Initialize_VB6()
		
	End Sub
	Public Sub New()
		MyBase.New()
		Class_Initialize_VB6()
	End Sub
	
	Private Sub Class_Terminate_VB6()
		
		glfPessoaProcesso = Nothing
		
	End Sub
	
	Public Overloads Sub Dispose() Implements IDisposable.Dispose
		Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub
	
	Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
		Class_Terminate_VB6()
	End Sub
End Class
