' The client of the court's MNI 2.2.2 intercomunicação service (servicointercomunicacao222) and the message contracts
' its operations name. Each message carries one body element of the service's namespace, holding the tipo* data class
' of the operation (XmlSerializer, as the contract says).
Namespace IXRORA.Negocio.WebServiceTJE

    ''' <summary>
    ''' With IsWrapped False there is no wrapper element, so the single body member below becomes
    ''' the SOAP body's only child, named after the field itself; the field's name is therefore the
    ''' element name the service expects, and renaming it changes the message.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(IsWrapped:=False)>
    Public Class consultarAvisosPendentesRequest

        ''' <summary>
        ''' The element is matched by name and namespace together, so this namespace must be the
        ''' service's own. With a single member, Order 0 only makes it the body's first and only
        ''' element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/", Order:=0)>
        Public consultarAvisosPendentes As tipoConsultarAvisosPendentes

    End Class

    ''' <summary>
    ''' The answer's type (tipoConsultarAvisosPendentesResposta) is not among the service's data classes here, and
    ''' nothing asks for pending notices, so the answer carries no member.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(IsWrapped:=False)>
    Public Class consultarAvisosPendentesResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=False)>
    Public Class consultarTeorComunicacaoRequest

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/", Order:=0)>
        Public consultarTeorComunicacao As tipoConsultarTeorComunicacao

    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=False)>
    Public Class consultarTeorComunicacaoResponse

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/", Order:=0)>
        Public consultarTeorComunicacaoResposta As tipoConsultarTeorComunicacaoResposta

    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=False)>
    Public Class consultarProcessoRequest

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/", Order:=0)>
        Public consultarProcesso As tipoConsultarProcesso

    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=False)>
    Public Class consultarProcessoResponse

        ''' <summary>
        ''' The answer's element is matched by this field's name and namespace, as on the request
        ''' side.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/", Order:=0)>
        Public consultarProcessoResposta As tipoConsultarProcessoResposta

    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=False)>
    Public Class entregarManifestacaoProcessualRequest

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/", Order:=0)>
        Public entregarManifestacaoProcessual As tipoEntregarManifestacaoProcessual

    End Class

    ''' <summary>
    ''' Its one member, entregarManifestacaoProcessualResposta, is what
    ''' entregarManifestacaoProcessual below returns to the caller.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(IsWrapped:=False)>
    Public Class entregarManifestacaoProcessualResponse

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/", Order:=0)>
        Public entregarManifestacaoProcessualResposta As tipoEntregarManifestacaoProcessualResposta

    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=False)>
    Public Class consultarAlteracaoRequest

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/", Order:=0)>
        Public consultarAlteracao As tipoConsultarAlteracao

    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=False)>
    Public Class consultarAlteracaoResponse

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/", Order:=0)>
        Public consultarAlteracaoResposta As tipoConsultarAlteracaoResposta

    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=False)>
    Public Class confirmarRecebimentoRequest

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/", Order:=0)>
        Public confirmarRecebimento As tipoConfirmarRecebimento

    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=False)>
    Public Class confirmarRecebimentoResponse

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/", Order:=0)>
        Public confirmarRecebimentoResposta As tipoConfirmarRecebimentoResposta

    End Class

    ''' <summary>
    ''' WCF client of the MNI 2.2.2 service. The parameterless constructor takes the endpoint of the application's
    ''' configuration whose contract is WebServiceTJE.servicointercomunicacao222; WebServiceTJEServico may then replace
    ''' its address and binding.
    ''' </summary>
    Public Class servicointercomunicacao222Client
        Inherits System.ServiceModel.ClientBase(Of servicointercomunicacao222)

        ''' <summary>
        ''' Without an endpoint name, ClientBase looks in the configuration for the endpoint of the
        ''' servicointercomunicacao222 contract; if there is none, or more than one, this
        ''' constructor throws InvalidOperationException.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Wraps the caller's data in the request message, sends it over the channel and returns
        ''' only the answer's body member, so callers deal with the tipo* classes and never with the
        ''' message contracts. A fault or a transport failure comes out of this call as an
        ''' exception.
        ''' </summary>
        Public Function entregarManifestacaoProcessual(ByVal manifestacao As tipoEntregarManifestacaoProcessual) As tipoEntregarManifestacaoProcessualResposta
            ' The first use of Channel opens the client with the endpoint as it then stands, so
            ' any change to its address or binding must come before this call.
            Return MyBase.Channel.entregarManifestacaoProcessual(New entregarManifestacaoProcessualRequest With {.entregarManifestacaoProcessual = manifestacao}).entregarManifestacaoProcessualResposta
        End Function

        ''' <summary>
        ''' Follows the same pattern for a process query: the tipoConsultarProcesso goes out as the
        ''' consultarProcesso element, and the tipoConsultarProcessoResposta comes back unwrapped.
        ''' </summary>
        Public Function consultarProcesso(ByVal consulta As tipoConsultarProcesso) As tipoConsultarProcessoResposta
            Return MyBase.Channel.consultarProcesso(New consultarProcessoRequest With {.consultarProcesso = consulta}).consultarProcessoResposta
        End Function

    End Class

End Namespace
