/*
 * Sets up NHibernate persistence against SQL Server. It decrypts the connection string from the
 * application settings and makes operations transactional by default.
 */
using Foundation.Core.Security;
using Foundation.Persistence;
using Foundation.Persistence.NHibernate;
using Foundation.Configuration;
using DatabaseConfiguration = Foundation.Persistence.NHibernate.DatabaseConfiguration;

namespace IXRORA.Negocio
{
    public class ConfiguracaoBancoDados : NHibernatePersistenceConfigurationBootstrap
    {
        protected override PersistenceSchema CreatePersistenceSchema()
        {
            var databaseType = DatabaseConfiguration.DatabaseType.SqlServer;
            // The settings hold the connection string encrypted, and it is decrypted here before
            // use.
            var connectionString = CriptografiaTORRAVO.DescriptografarConnectionString(Settings.Instance.Database.ConnectionString);
            var schema = new NHibernatePersistenceSchema(databaseType, connectionString);

            schema.DefaultTransactional = true;
            // The schema version is not compared with the database.
            schema.ValidateDatabaseVersion = false;

            return schema;
        }
    }
}
