namespace Foundation.Configuration
{
    /// <summary>
    /// Interface de configuração da fundação.
    /// </summary>
    public interface IConfigurationManager
    {
        /// <summary>
        /// Retorna configurações de Foundation.
        /// </summary>
        /// <param name="name">Nome da configuração.</param>
        /// <returns>Configurações.</returns>
        Section GetSection(string name);
    }
}
