using System.Configuration;

namespace Foundation.Configuration
{
    /// <summary>
    /// Classe que representa o elemento database na configuração
    /// </summary>
    public class DatabaseElement : ConfigurationElement, IDatabaseConfiguration
    {
        /// <summary>
        /// Nome da Connection
        /// </summary>
        [ConfigurationProperty("connection", IsRequired = true)]
        public string Connection
        {
            // Required by the schema, so a database element without a connection attribute fails
            // when the configuration is loaded.
            get
            {
                return (string)this["connection"];
            }
        }

        /// <summary>
        /// Tipo de Database
        /// </summary>
        [ConfigurationProperty("databaseType", IsRequired = false)]
        public int DatabaseType
        {
            get
            {
                // The unboxing cast needs an int default; when the attribute is absent the
                // framework supplies the int default, zero.
                return (int)this["databaseType"];
            }
        }

        /// <summary>
        /// ConnectionString
        /// </summary>
        public string ConnectionString
        {
            get
            {
                // The name must match an entry in connectionStrings; an unknown name yields a null
                // entry and this line throws a NullReferenceException.
                return ConfigurationManager.ConnectionStrings[this.Connection].ConnectionString;
            }
        }
    }
}
