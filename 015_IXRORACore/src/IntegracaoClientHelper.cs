using IXRORA.Negocio;
using Foundation.Services;
using System.ServiceModel;

namespace IXRORA.Core
{
    /// <summary>
    /// Keeps one shared SAJ client and creates a new one only when none exists or the last one has
    /// been closed or has faulted.
    /// </summary>
    public class IntegracaoClientHelper
    {
        /// <summary>
        /// Static and unsynchronized, so the client is shared by every caller.
        /// </summary>
        private static ServicoSAJ.ServicoPJPortTypeClient _client;

        public static ServicoSAJ.ServicoPJPortTypeClient ObterClient()
        {
            if (_client == null || _client.State == CommunicationState.Closed || _client.State == CommunicationState.Faulted)
            {
                if (_client != null && _client.State == CommunicationState.Faulted)
                    _client.Abort();
                _client = new ServicoSAJ.ServicoPJPortTypeClient();
                var uriSAJ = ServiceContext.GetService<IParametrosSAJServico>().Parametros.UrlSAJ;
                _client.Endpoint.Address = new EndpointAddress(uriSAJ);
            }


            return _client;
        }
    }
}
