' Loads five columns of one Pessoa row, chosen by cdPessoa, into a PessoaBLL object through the
' glfPessoa container. Through parOutErro it reports whether a False result means no row or a
' failed query.
Option Strict Off
Option Explicit On

Imports LannoLia.modSUCollection

Friend Class PessoaDAL
	Implements IDisposable
	
	Private glfPessoa As New LannoLia.clsContainer ' Dados para o Pessoa
	
	''' <summary>
	''' '''''''''''''''''''''''''''''''''''''''''
	''' Funçao de verificacao defined '
	''' '''''''''''''''''''''''''''''''''''''''''
	''' </summary>
	''' <param name="parobjPessoa"></param>
	''' <param name="parOutErro"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function funExistePessoa(ByVal parobjPessoa As PessoaBLL, ByRef parOutErro As Boolean) As Boolean
		
		' *************************
		' Declaraçao de variaveis
		' *************************
		Dim strSQL As String
		
		' The flag starts clear so that only a query failure sets it; an unknown code simply
		' returns False.
		parOutErro = False
		
		On Error GoTo err_funExistePessoa
		
		' *************************
		' Inicializaçao de variaveis
		' *************************
		funExistePessoa = False
		strSQL = "SELECT naPessoa, inNaturezaJuridica, nrCnpjCpf, dtNascimento, inDeficienteFisico"
		strSQL = strSQL & " FROM Pessoa"
		' The code is not checked beforehand, so a zero code is still searched and usually finds
		' no row.
		strSQL = strSQL & " WHERE cdPessoa = " & parobjPessoa.cdPessoa
		
		If glfPessoa.LoadFromSQL(strSQL, LannoLia.modSUSQL.glbDataBaseODBC, 0, False) Then
			If glfPessoa.EOF Then
				Exit Function
			End If
			
			With parobjPessoa
				.naPessoa = glfPessoa.FieldByName("naPessoa").AsString
				.inNaturezaJuridica = glfPessoa.FieldByName("inNaturezaJuridica").AsString
				' The document number is read as currency and converted to Double, and the flag
				' below is True for any nonzero value.
				.nrCnpjCpf = CDbl(glfPessoa.FieldByName("nrCnpjCpf").AsCurrency)
				.dtNascimento = glfPessoa.FieldByName("dtNascimento").AsDate
				.inDeficienteFisico = CBool(glfPessoa.FieldByName("inDeficienteFisico").AsCurrency)
			End With
			
			funExistePessoa = True
			
		Else
err_funExistePessoa: 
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
		
		glfPessoa = Nothing
		
	End Sub
	
	Public Overloads Sub Dispose() Implements IDisposable.Dispose
		Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub
	
	Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
		Class_Terminate_VB6()
	End Sub
End Class
