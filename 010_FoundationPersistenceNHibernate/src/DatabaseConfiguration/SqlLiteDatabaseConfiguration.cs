/*
 * SQLite setup that hands the connection string to UsingFile of CustomSQLiteConfiguration, logs
 * SQL and translates errors with SQLiteExceptionParser.
 */
using FluentNHibernate.Cfg.Db;
using NHibernate.Tool.hbm2ddl;
using NHibernate.Exceptions;

namespace Foundation.Persistence.NHibernate.DatabaseConfiguration
{
    internal class SqlLiteDatabaseConfiguration : IDatabaseConfiguration
    {
        public IPersistenceConfigurer Configure(string connectionString)
        {
            return CustomSQLiteConfiguration
                    .Standard
                    .UsingFile(connectionString)
                    .ShowSql();
        }

        public ISQLExceptionConverter GetSqlExceptionConverter()
        {
            return new SQLiteExceptionParser();
        }

        /// <summary>
        /// Nothing runs after a schema update for SQLite.
        /// </summary>
        public void ExecuteUpdateSchemaCommands(SchemaUpdate schemaUpdate)
        {
        }

        public DatabaseType DatabaseType
        {
            get { return DatabaseType.SqlLite; }
        }
    }
}
