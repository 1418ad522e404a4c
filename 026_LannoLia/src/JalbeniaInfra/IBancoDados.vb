' Declares a GUID-identified database contract: connect and disconnect with a connection string,
' run SQL through Executa (Integer result) or Consulta (Object result), write log entries, and
' expose the wrapped native object.
Option Strict Off
Option Explicit On

Namespace JalbeniaInfra
<System.Runtime.InteropServices.Guid("A0BF0353-DF28-4D9F-9E76-1791547176BB"), _
 VBLibrary.VB6ObjectAttribute("JalbeniaInfra.IBancoDados")> _
Public Interface IBancoDados

    Property ObjetoNativo() As Object

    Sub Conecta(ByVal parConexao As String)

    Sub Desconecta()

    Sub GravaLog(ByVal parOpcao As String, ByVal parDescricao As String)

    Function Executa(ByVal parSQL As String) As Integer

    Function Consulta(ByVal parSQL As String) As Object

End Interface
End Namespace
