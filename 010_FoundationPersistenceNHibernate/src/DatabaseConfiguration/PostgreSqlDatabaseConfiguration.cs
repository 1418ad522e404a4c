/*
 * PostgreSQL setup with ReadCommitted isolation, the CustomPostgreDialect and SQL logging, and
 * with PostgreExceptionParser to translate errors. Schema updates run no extra commands.
 */
using FluentNHibernate.Cfg.Db;
using NHibernate.Exceptions;
using NHibernate.Tool.hbm2ddl;
using System.Data;

namespace Foundation.Persistence.NHibernate.DatabaseConfiguration
{
    internal class PostgreSqlDatabaseConfiguration : IDatabaseConfiguration
    {
        public IPersistenceConfigurer Configure(string connectionString)
        {
            return PostgreSQLConfiguration
                    .PostgreSQL82
                    .ConnectionString(connectionString)
                    .IsolationLevel(IsolationLevel.ReadCommitted)
                    .Dialect<CustomPostgreDialect>()
                    .ShowSql();
        }

        public ISQLExceptionConverter GetSqlExceptionConverter()
        {
            return new PostgreExceptionParser();
        }

        /// <summary>
        /// No database-level option is set after a schema update here, unlike the SQL Server
        /// configuration.
        /// </summary>
        public void ExecuteUpdateSchemaCommands(SchemaUpdate schemaUpdate)
        {
        }

        public DatabaseType DatabaseType
        {
            get { return DatabaseType.PostgreSql; }
        }
    }
}
