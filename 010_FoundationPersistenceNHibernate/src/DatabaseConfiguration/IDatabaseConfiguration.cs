using FluentNHibernate.Cfg.Db;
using NHibernate.Exceptions;
using NHibernate.Tool.hbm2ddl;

namespace Foundation.Persistence.NHibernate.DatabaseConfiguration
{
	/// <summary>
	/// Contract for setting up one supported database engine, from connection string to exception
	/// conversion and schema updates.
	/// </summary>
	interface IDatabaseConfiguration
	{
        /// <summary>
        /// Gets the database type.
        /// </summary>
        /// <value>
        /// The database type.
        /// </value>
        DatabaseType DatabaseType { get; }

		/// <summary>
		/// Configures this instance.
		/// </summary>
        IPersistenceConfigurer Configure(string connectionString);

		/// <summary>
		/// Gets the SQL exception converter.
		/// </summary>
		/// <returns></returns>
		ISQLExceptionConverter GetSqlExceptionConverter();

		/// <summary>
		/// Runs the schema update commands on this engine, given the SchemaUpdate built for the
		/// current mappings.
		/// </summary>
		void ExecuteUpdateSchemaCommands(SchemaUpdate schemaUpdate);
	}
}
