' Contract exposing SAJ settings: a Boolean environment flag, an endpoint string, and the loaded
' ParametroSAJ.
Imports IXRORA.Dominio

Namespace IXRORA.Negocio
    Public Interface IParametroSAJServico
        Function ObterAmbienteTJERJ() As Boolean
        Function ObterEndPointSAJ() As String
        Function Carregar() As ParametroSAJ
    End Interface
End Namespace
