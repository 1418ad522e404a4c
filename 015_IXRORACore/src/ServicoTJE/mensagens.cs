/*
 * Declares the unwrapped message contracts of the MNI 2.2.2 service and a WCF client that exposes
 * its entregarManifestacaoProcessual operation. The client wraps the caller's
 * tipoEntregarManifestacaoProcessual in a request contract, sends it through the channel and hands
 * back the single body member of the response. Callers therefore handle only the MNI data types
 * and never the contracts.
 */
using System.ServiceModel;

namespace IXRORA.Core.ServicoTJE
{
    // The message contracts that the servicointercomunicacao222 operations name. Only
    // entregarManifestacaoProcessual carries a body: 015 calls no other operation, and their bodies
    // (avisos, teor, consulta, alteração, recebimento) are not modelled here.

    [MessageContract(IsWrapped = false)]
    public class entregarManifestacaoProcessualRequest
    {
        /// <summary>
        /// With IsWrapped false, this member is written as the direct child of the SOAP body, named
        /// after the field and qualified by this namespace; no operation wrapper element surrounds
        /// it.
        /// </summary>
        [MessageBodyMember(Namespace = "http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/", Order = 0)]
        public tipoEntregarManifestacaoProcessual entregarManifestacaoProcessual;

        public entregarManifestacaoProcessualRequest()
        {
        }

        public entregarManifestacaoProcessualRequest(tipoEntregarManifestacaoProcessual entregarManifestacaoProcessual)
        {
            this.entregarManifestacaoProcessual = entregarManifestacaoProcessual;
        }
    }

    [MessageContract(IsWrapped = false)]
    public class entregarManifestacaoProcessualResponse
    {
        /// <summary>
        /// Read back from the reply body by the same element name and namespace; when the reply
        /// lacks such an element, the field stays null.
        /// </summary>
        [MessageBodyMember(Namespace = "http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/", Order = 0)]
        public tipoEntregarManifestacaoProcessualResposta entregarManifestacaoProcessualResposta;
    }

    [MessageContract(IsWrapped = false)]
    public class consultarAvisosPendentesRequest
    {
    }

    [MessageContract(IsWrapped = false)]
    public class consultarAvisosPendentesResponse
    {
    }

    [MessageContract(IsWrapped = false)]
    public class consultarTeorComunicacaoRequest
    {
    }

    [MessageContract(IsWrapped = false)]
    public class consultarTeorComunicacaoResponse
    {
    }

    [MessageContract(IsWrapped = false)]
    public class consultarProcessoRequest
    {
    }

    [MessageContract(IsWrapped = false)]
    public class consultarProcessoResponse
    {
    }

    [MessageContract(IsWrapped = false)]
    public class consultarAlteracaoRequest
    {
    }

    [MessageContract(IsWrapped = false)]
    public class consultarAlteracaoResponse
    {
    }

    [MessageContract(IsWrapped = false)]
    public class confirmarRecebimentoRequest
    {
    }

    [MessageContract(IsWrapped = false)]
    public class confirmarRecebimentoResponse
    {
    }

    /// <summary>
    /// WCF client of the court's MNI 2.2.2 service; IntegracaoTJEClientHelper gives it the address
    /// of the SAJ settings.
    /// </summary>
    public class servicointercomunicacao222Client : ClientBase<servicointercomunicacao222>
    {
        /// <summary>
        /// SOAP 1.1 over HTTP; the caller sets Endpoint.Address before any call.
        /// </summary>
        public servicointercomunicacao222Client()
            : base(new BasicHttpBinding { MaxReceivedMessageSize = int.MaxValue }, new EndpointAddress("http://localhost/MNI"))
        {
        }

        /// <summary>
        /// Lets the caller supply its own binding and address instead of the default
        /// BasicHttpBinding.
        /// </summary>
        public servicointercomunicacao222Client(System.ServiceModel.Channels.Binding binding, EndpointAddress remoteAddress)
            : base(binding, remoteAddress)
        {
        }

        /// <summary>
        /// Builds the request contract around the argument and returns only the response's body
        /// member, so a missing member reaches the caller as null.
        /// </summary>
        public tipoEntregarManifestacaoProcessualResposta entregarManifestacaoProcessual(tipoEntregarManifestacaoProcessual entregarManifestacaoProcessual)
        {
            return Channel.entregarManifestacaoProcessual(new entregarManifestacaoProcessualRequest(entregarManifestacaoProcessual))
                .entregarManifestacaoProcessualResposta;
        }
    }
}
