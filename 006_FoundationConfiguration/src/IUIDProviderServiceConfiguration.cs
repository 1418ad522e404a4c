namespace Foundation.Configuration
{
    /// <summary>
    /// Interface que representa a configuração do UIDProviderService
    /// </summary>
    public interface IUIDProviderServiceConfiguration
    {
        /// <summary>
        /// Indica se a aplicação usa o serviço
        /// </summary>
        bool UseService { get; }

        /// <summary>
        /// Endpoint do serviço 
        /// </summary>
        string EndPoint { get; }
    }
}
