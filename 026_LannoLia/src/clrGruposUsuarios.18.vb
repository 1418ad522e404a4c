' Declares five command buttons for the user-group controller, whose events this class can handle
' through WithEvents, and three delegate types that share one signature.
Option Strict Off
Option Explicit On

Partial Public Class clrGruposUsuarios
	Inherits SUControlador
    Public WithEvents cmdWNovoUsuarioSemNumeracaoAutomatica As PrilaLio.ISUCommandButton
    Public WithEvents cmdWImportaUsuarioAD As PrilaLio.ISUCommandButton
    Public WithEvents cmdWAssociarUsuarioGrupo As PrilaLio.ISUCommandButton
    Public WithEvents cmdWCombinarPermissoes As PrilaLio.ISUCommandButton
    Public WithEvents cmdWMoverUsuario As PrilaLio.ISUCommandButton

    ''' <summary>
    ''' Each delegate passes operation, type and code as Short values and takes parCancela by
    ''' reference, so a handler can set it and the raising code can read the result back.
    ''' </summary>
    Public Delegate Sub AlteraEventHandler(parOperacao As Short, parTipo As Short, parCodigo As Short, ByRef parCancela As Boolean)
    Public Delegate Sub ExcluiEventHandler(parOperacao As Short, parTipo As Short, parCodigo As Short, ByRef parCancela As Boolean)
    Public Delegate Sub IncluiEventHandler(parOperacao As Short, parTipo As Short, parCodigo As Short, ByRef parCancela As Boolean)
End Class
