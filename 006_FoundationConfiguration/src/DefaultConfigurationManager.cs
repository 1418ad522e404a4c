using System.Configuration;

namespace Foundation.Configuration
{
    /// <summary>
    /// Classe de acesso as configurações.
    /// </summary>
    public class DefaultConfigurationManager : IConfigurationManager
    {
        /// <summary>
        /// Retorna as configurações.
        /// </summary>
        /// <param name="name">Nome da configuração.</param>
        /// <returns>Configurações.</returns>
        public Section GetSection(string name)
        {
            // The "as" cast returns null both when the section is missing and when it is declared
            // with another handler type, so callers cannot tell these cases apart.
            return ConfigurationManager.GetSection(name) as Section;
        }
    }
}
