' Declares the contract for one field object: its state, name, text, error message, ordering and
' key flags, and output kind, plus Valida, which returns a Boolean and takes an optional
' query-mode flag.
Option Strict Off
Option Explicit On

Namespace JalbeniaInfra
<VBLibrary.VB6ObjectAttribute("JalbeniaInfra.ICampo")> _
Public Interface ICampo

    Property Estado() As enuEstado

    Property Nome() As String

    Property MensagemErro() As String

    Property Ordem() As Short

    Property Ordenar() As Boolean

    Property Pk() As Boolean

    Property Saida() As enuSaidaCampo

    Property Texto() As String

    Function Valida(Optional ByVal parEmConsulta As Boolean = False) As Boolean
End Interface
End Namespace
