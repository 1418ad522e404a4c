' Wraps calls to the WebServiceTJE client. Each public method builds a configured proxy, runs the
' operation through SemContexto, and rewraps any exception with a message naming the operation.
' ConfiguraAmbiente keeps the client's default endpoint unless
' ParametroSAJServico.ObterAmbienteTJERJ returns the AmbienteWebService value checked below.
Imports System.Security.Cryptography.X509Certificates
Imports System.Xml.Serialization
Namespace IXRORA.Negocio
Public Class WebServiceTJEServico
    Public Shared Function Peticionamento(ByVal dados As WebServiceTJE.tipoEntregarManifestacaoProcessual) As WebServiceTJE.tipoEntregarManifestacaoProcessualResposta
        Try

            Return SemContexto(Function() ConfiguraAmbiente().entregarManifestacaoProcessual(dados))

        Catch ex As Exception
            ' Only the message of the caught exception survives; it is not attached as
            ' InnerException.
            Throw New Exception($"Falha na comunicação com TJE - AjuizaProcessoTJE : {ex.Message}")
        End Try
    End Function

    Public Shared Function ConsultarProcesso(ByVal dados As WebServiceTJE.tipoConsultarProcesso) As WebServiceTJE.tipoConsultarProcessoResposta
        Try

            Return SemContexto(Function() ConfiguraAmbiente().consultarProcesso(dados))

        Catch ex As Exception
            Throw New Exception($"Falha na comunicação com TJE - ConsultaProcessoTJE : {ex.Message}")
        End Try
    End Function

    Private Shared Function ConfiguraAmbiente() As WebServiceTJE.servicointercomunicacao222Client
        Dim proxy = New WebServiceTJE.servicointercomunicacao222Client()

        If ParametroSAJServico.ObterAmbienteTJERJ = Torravo.Utils.AmbienteWebService.ProducaoOutsystems Then
            'TJE Outsystem

            proxy.Endpoint.Address = New System.ServiceModel.EndpointAddress(New Uri("https://webserverseguro.tjrj.jus.br/MNI/Servico.svc"), {})
            ' Transport mode means HTTPS. MaxReceivedMessageSize is raised to the largest Integer
            ' value so the binding's default size limit does not reject large responses.
            proxy.Endpoint.Binding = New System.ServiceModel.BasicHttpBinding(System.ServiceModel.BasicHttpSecurityMode.Transport) With {.MaxReceivedMessageSize = 2147483647}
        End If


        Return proxy

    End Function

End Class
End Namespace
