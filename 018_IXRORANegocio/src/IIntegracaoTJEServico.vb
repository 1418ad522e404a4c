' Contract with two functions that each take an integer process code and return a String.
Imports IXRORA.Dominio

Namespace IXRORA.Negocio
    Public Interface IIntegracaoTJEServico
        Function RetornaXMLEnvioIntegracaoErro(codigoProcesso As Integer) As String
        Function RetornaXMLEnvioIntegracaoRetorno(codigoProcesso As Integer) As String
    End Interface
End Namespace
