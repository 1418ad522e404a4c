/*
 * Keeps one shared TJE web service client, pointed at the UrlSAJ parameter and given transport
 * security when that address uses https.
 */
using IXRORA.Negocio;
using System.ServiceModel;
using Foundation.Services;

namespace IXRORA.Core
{
    public class IntegracaoTJEClientHelper
    {
        private static ServicoTJE.servicointercomunicacao222Client _client;

        /// <summary>
        /// Built once and kept while usable; changing the URL parameter afterwards has no effect on the existing
        /// client.
        /// </summary>
        public static ServicoTJE.servicointercomunicacao222Client ObterClient()
        {
            // A closed or faulted client is aborted and replaced, so callers get a usable instance
            // again after a failure.
            if (_client == null || _client.State == CommunicationState.Faulted || _client.State == CommunicationState.Closed)
            {
                if (_client != null)
                    _client.Abort();
                var endereco = new EndpointAddress(ServiceContext.GetService<IParametrosSAJServico>().Parametros.UrlSAJ);

                // AbsoluteUri has the scheme in lowercase, so this check matches https in any
                // casing. Other addresses use the default binding from configuration, with only
                // the address overridden.
                if (endereco .Uri.AbsoluteUri.StartsWith("https"))
                    _client = new ServicoTJE.servicointercomunicacao222Client(new BasicHttpBinding(BasicHttpSecurityMode.Transport), endereco);
                else
                {
                    _client = new ServicoTJE.servicointercomunicacao222Client();
                    _client.Endpoint.Address = endereco;
                }
            }
            return _client;
        }
    }
}
