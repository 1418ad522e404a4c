using System.Configuration;

namespace Foundation.Configuration
{
    /// <summary>
    /// Classe que representa as configurações de acesso ao serviço de UID Provider
    /// </summary>
    public class UIDProviderServiceElement : ConfigurationElement, IUIDProviderServiceConfiguration
    {
        /// <summary>
        /// Aplicação utiliza o serviço de UIDProvider
        /// </summary>
        [ConfigurationProperty("useservice", IsRequired = true)]
        public bool UseService
        {
            get
            {
                // Required, so an element without useservice fails when the configuration loads;
                // the value is parsed as a bool.
                return (bool)this["useservice"];
            }
        }

        /// <summary>
        /// Parâmetro EndPoint ou PipeName utilizado no acesso ao serviço de UIDProvider
        /// </summary>
        [ConfigurationProperty("endpoint", IsRequired = false)]
        public string EndPoint
        {
            get
            {
                // Optional; when useservice is true, callers still get the framework default if no
                // endpoint is configured.
                return (string)this["endpoint"];
            }
        }
    }
}
