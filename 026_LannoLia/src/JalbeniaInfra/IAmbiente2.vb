' Declares the same Inicializa and Finaliza signatures as IAmbiente under its own GUID, but
' without the indexed IBancoDados property.
Option Strict Off
Option Explicit On

Namespace JalbeniaInfra
<System.Runtime.InteropServices.Guid("1CE03794-CC4D-4FAF-AE9B-CB14492992A8"), _
 VBLibrary.VB6ObjectAttribute("JalbeniaInfra.IAmbiente2")> _
Public Interface IAmbiente2


    Sub Inicializa(ByVal parCaminho As String, Optional ByRef parTransacao As Object = Nothing)

    Sub Finaliza()

End Interface
End Namespace
