/*
 * SQL Server 2008 setup with ReadCommitted isolation and SQL logging, and with
 * MsSqlExceptionParser to translate errors. During a schema update it also turns on
 * READ_COMMITTED_SNAPSHOT for the connected database.
 */
using System;
using Foundation.Core.Utilities;
using NHibernate.Exceptions;
using FluentNHibernate.Cfg.Db;
using NHibernate.Tool.hbm2ddl;
using System.Data;
using System.Data.SqlClient;
using System.Data.Common;

namespace Foundation.Persistence.NHibernate.DatabaseConfiguration
{
    internal class MsSqlDatabaseConfiguration : IDatabaseConfiguration
    {
        public IPersistenceConfigurer Configure(string connectionString)
        {
            return MsSqlConfiguration
                    .MsSql2008
                    .ConnectionString(connectionString)
                    .IsolationLevel(IsolationLevel.ReadCommitted)
                    .ShowSql();
        }

        public ISQLExceptionConverter GetSqlExceptionConverter()
        {
            return new MsSqlExceptionParser();
        }

        public void ExecuteUpdateSchemaCommands(SchemaUpdate schemaUpdate)
        {
            this.SetReadCommitedSnapshot(schemaUpdate);
        }

        private void SetReadCommitedSnapshot(SchemaUpdate schemaUpdate)
        {
            // SchemaUpdate keeps its connection helper in a private field named connectionHelper,
            // so the ALTER is read out by reflection to run through the same helper.
            var connectionHelper = (ManagedProviderConnectionHelper)ReflectionUtility.GetPrivateField<SchemaUpdate>(schemaUpdate, "connectionHelper").GetValue(schemaUpdate);
            try
            {
                connectionHelper.Prepare();
                var command = connectionHelper.Connection.CreateCommand();
                // Closing brackets are doubled, so a name like a]b becomes [a]]b] inside the
                // bracketed identifier; a null database name becomes empty.
                var databaseName = (connectionHelper.Connection.Database ?? string.Empty).Replace("]", "]]");
                command.CommandText = string.Format("ALTER DATABASE [{0}] SET READ_COMMITTED_SNAPSHOT ON;", databaseName);
                // A SqlException from preparing or running this is swallowed, so the schema update
                // continues without the setting.
                command.ExecuteNonQuery();
            }
            catch (SqlException)
            {
            }
            finally
            {
                // Release runs even after a failure, handing back the connection that Prepare set
                // up.
                connectionHelper.Release();
            }
        }

        public DatabaseType DatabaseType
        {
            get { return DatabaseType.MsSql; }
        }
    }
}
