namespace Foundation.Configuration
{
    /// <summary>
    /// Interface que representa a configuração do elemento database.
    /// </summary>
    public interface IDatabaseConfiguration
    {
        /// <summary>
        /// Nome a da Connection.
        /// </summary>
        string Connection { get; }

        /// <summary>
        /// Tipo da Database.
        /// </summary>
        int DatabaseType { get; }

        /// <summary>
        /// ConnectionString.
        /// </summary>
        string ConnectionString { get; }
    }
}
