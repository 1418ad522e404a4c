' Declares a GUID-identified interface with Inicializa (a path plus an optional ByRef transaction
' object), Finaliza, and a default property that returns an IBancoDados for a Short index, so
' callers can write obj(0).
Option Strict Off
Option Explicit On

Namespace JalbeniaInfra
<System.Runtime.InteropServices.Guid("6CCF52C5-C3E6-4AB3-A3E8-EC0EF6C9AAA0"), _
 VBLibrary.VB6ObjectAttribute("JalbeniaInfra.IAmbiente")> _
Public Interface IAmbiente


    Sub Inicializa(ByVal parCaminho As String, Optional ByRef parTransacao As Object = Nothing)

    Sub Finaliza()

    Default ReadOnly Property BancoDados(ByVal parIndice As Short) As IBancoDados
End Interface
End Namespace
