' Wraps a COM server and its integrator object in a connect, execute and disconnect cycle, and
' keeps the last error number and description in fields. Conecta resolves the connection path,
' drops any earlier session, then creates the server and integrator and connects them. Executa and
' Executa2 use the integrator held in glfIntegrador, so they rely on an earlier successful
' Conecta. Integra instead builds a short-lived server chosen from the contract's service and
' disposes of it afterwards. Disposing runs Desconecta.
Imports System.Reflection
Imports LannoLia.JalbeniaInfra

<Runtime.InteropServices.ProgId("dorsaBex.clsIntegrador")> <VBLibrary.VB6ObjectAttribute("dorsaBex.clsIntegrador")> Public Class clsIntegrador
	Implements IDisposable

	Private glfDescricaoErro As String = ""
	Private glfIntegrador As clsObjetoCOM
	Private glfNumeroErro As Integer
	Private glfServidor As clsServidorCOM

	Public Property DescricaoErro() As String
		Get
			DescricaoErro = glfDescricaoErro
		End Get
		Set(ByVal vlNovo As String)
			glfDescricaoErro = vlNovo
		End Set
	End Property

	Public Property NumeroErro() As Integer
		Get
			NumeroErro = glfNumeroErro
		End Get
		Set(ByVal vlNovo As Integer)
			glfNumeroErro = vlNovo
		End Set
	End Property

	''' <summary>
	''' Clears the previous error first, so after a successful call NumeroErro is 0 and
	''' DescricaoErro is empty.
	''' </summary>
	Public Function Conecta(parProvedor As String, parCaminho As String, Optional parMemoriaCompartilhada As Boolean = False) As Boolean
		Try
			zzzLimpaErro()
			parCaminho = zzzTrataCaminho(parCaminho)
			If parCaminho = "" Then
				Return zzzErro(vbObjectError, "A configuração da conexão ao banco de dados está vazia ou inválida.")
			End If
			' Releases the current integrator and server before new ones are created, so calling
			' Conecta again replaces the session instead of leaking it.
			Desconecta()
			glfServidor = supCriaServidorCOM(parProvedor, parMemoriaCompartilhada)
			glfIntegrador = glfServidor.CriaIntegrador
			Return supIntegradorConecta(glfServidor.Tipo, glfIntegrador, parProvedor, parCaminho, glbWorkSpaceTransacao)
		Catch e As Exception
			' Disposes whatever was built before the failure so the fields never keep a half-made
			' connection.
			zzzErro(Err.Number, Err.Description)
			If glfServidor IsNot Nothing Then
				glfServidor.Dispose()
				glfServidor = Nothing
			End If
			If glfIntegrador IsNot Nothing Then
				glfIntegrador.Dispose()
				glfIntegrador = Nothing
			End If
			Return False
		End Try
	End Function

	Public Function Executa(parContratoXML As String) As String
		Try
			Call zzzLimpaErro()
			' Runs before every use of the integrator object, here and in Desconecta.
			supForcaUsarBancoTransacao()
			Return glfIntegrador.Objeto.Executa(parContratoXML)
		Catch ex As Exception
			Return zzzErro(Err.Number, Err.Description)
		End Try
	End Function

	Public Function Executa2(parComando As String, parDados As Object, parRetorno As Object) As Boolean
		Try
			Call zzzLimpaErro()
			Executa2 = supIntegradorExecuta2(glfServidor, glfIntegrador, parComando, parDados, parRetorno)
		Catch ex As Exception
			Executa2 = zzzErro(Err.Number, Err.Description)
		End Try
	End Function

	Public Function Integra(parContratoXML As String) As String
		Dim vlIntegrador As clsObjetoCOM
		Dim vlServidor As clsServidorCOM
		Try
			' The provider comes from the contract's Servico value, and the local objects leave
			' the connection held in the fields untouched.
			vlServidor = supCriaServidorCOM(zzzProvedor(parContratoXML), False)
			vlIntegrador = vlServidor.CriaIntegrador
			Integra = vlIntegrador.Objeto.Integra(parContratoXML)
			vlIntegrador.Dispose()
			vlServidor.Dispose()
		Catch ex As Exception
			If vlIntegrador IsNot Nothing Then
				vlIntegrador.Dispose()
				vlIntegrador = Nothing
			End If
			If vlServidor IsNot Nothing Then
				vlServidor.Dispose()
				vlServidor = Nothing
			End If
			' Rethrows after cleanup, so unlike the other methods the failure is not stored in
			' NumeroErro or DescricaoErro.
			Throw
		End Try
	End Function

	Public Function ObtemVersaoDLL(parNome As String) As String
		ObtemVersaoDLL = supObtemVersaoDLLIntegracao(parNome)
	End Function

	Public Function Desconecta() As Boolean
		Try
			If glfIntegrador IsNot Nothing Then
				supForcaUsarBancoTransacao()
				' The COM object is told to disconnect before its wrapper is disposed; after
				' disposal it can no longer be reached.
				glfIntegrador.Objeto.Desconecta()
				glfIntegrador.Dispose()
				glfIntegrador = Nothing
			End If
			If glfServidor IsNot Nothing Then
				glfServidor.Dispose()
				glfServidor = Nothing
			End If
			Desconecta = True
		Catch ex As Exception
			Desconecta = zzzErro(Err.Number, Err.Description)
		End Try
	End Function
	
	''' <summary>
	''' Registra um integrador definido dentro de um assembly
	''' </summary>
	Public Sub Registra(Of T As IServico)()
		supProcessaAssembly(GetType(T).Assembly)
	End Sub

	''' <summary>
	''' Always returns False, so callers can write Return zzzErro(...) to record the error and
	''' report failure in one step.
	''' </summary>
	Private Function zzzErro(parNumero As Integer, parDescricao As String) As Boolean
		glfNumeroErro = parNumero
		glfDescricaoErro = parDescricao
		Return False
	End Function

	Private Sub zzzLimpaErro()
		Call zzzErro(0, "")
	End Sub
	
	Private Sub Class_Terminate_VB6()
		Call Desconecta()
	End Sub
	
	Private Function zzzProvedor(parContratoXML As String) As String
		Dim vlContrato As New ContratoXml
		vlContrato.Xml = parContratoXML
		Return vlContrato.Servico
	End Function
	
	''' <summary>
	''' A non-empty ConexaoSistema parameter inside the path is replaced by the connection that
	''' supRetornaConexaoSistema returns for it; otherwise the path passes through unchanged.
	''' </summary>
	Private Function zzzTrataCaminho(parCaminho As String) As String
		Dim vlParametro As String
		vlParametro = supRetornaParametro(parCaminho, "ConexaoSistema", "")
		If vlParametro <> "" Then
			zzzTrataCaminho = supRetornaConexaoSistema(vlParametro)
		Else
			zzzTrataCaminho = parCaminho
		End If
	End Function
	
	Public Sub Dispose() Implements IDisposable.Dispose
		Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub
	
	Protected Overridable Sub Dispose(disposing As Boolean)
		' Runs whether disposing is True or False.
		Class_Terminate_VB6()
	End Sub
	
End Class
