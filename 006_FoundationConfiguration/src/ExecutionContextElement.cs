using System;
using System.Configuration;

namespace Foundation.Configuration
{
    /// <summary>
    /// Classe que representa a configuração do contexto de execução
    /// </summary>
    public class ExecutionContextElement : ConfigurationElement, IExecutionContextConfiguration
    {
        /// <summary>
        /// StorerFactory
        /// </summary>
        [ConfigurationProperty("storerFactory", IsRequired = true)]
        public string StorerFactory
        {
            get
            {
                // Convert.ToString is used for the attribute value, and this property is never
                // null while the attribute is required.
                return Convert.ToString(this["storerFactory"]);
            }
        }

        /// <summary>
        /// Converte propriedade em Type
        /// </summary>
        public Type StorerFactoryType
        {
            get
            {
                // The name is resolved on each read, and an unknown or unloadable type name throws
                // instead of returning null.
                return Type.GetType(this.StorerFactory, throwOnError: true);
            }
        }
    }
}
