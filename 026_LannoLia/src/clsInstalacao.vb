' Each function raises an event carrying a cancel flag by reference, so any handler can veto that
' step; the function returns True unless a handler set the flag.
Imports System

<Obsolete()> <Runtime.InteropServices.ProgId("dorsaBex.clsInstalacao")> <VBLibrary.VB6ObjectAttribute("dorsaBex.clsInstalacao")> Public Class clsInstalacao
	Public Event RemoveArquivosVB3(ByRef parCancela As Boolean)
	Public Event VerificaInstalacaoVB6(ByRef parCancela As Boolean)
	<Obsolete()> Public Function RemocaoArquivosVB3() As Boolean
		Dim vlCancela As Boolean
		RaiseEvent RemoveArquivosVB3(vlCancela)
		RemocaoArquivosVB3 = Not vlCancela
	End Function

	<Obsolete()> Public Function VerificacaoInstalacaoVB6() As Boolean
		Dim vlCancela As Boolean
		RaiseEvent VerificaInstalacaoVB6(vlCancela)
		VerificacaoInstalacaoVB6 = Not vlCancela
	End Function
End Class
