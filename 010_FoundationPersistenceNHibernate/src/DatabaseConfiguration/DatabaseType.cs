namespace Foundation.Persistence.NHibernate.DatabaseConfiguration
{
	/// <summary>
	/// The type of the database.
	/// </summary>
	public enum DatabaseType
	{
		/// <summary>
		/// Microsoft SQL Server
		/// </summary>
		MsSql,

		/// <summary>
		/// Sqlite
		/// </summary>
		SqlLite,

		/// <summary>
		/// Postgresql
		/// </summary>
		PostgreSql,

		/// <summary>
		/// Microsoft SQL Server, by the name the applications use (the same value as MsSql)
		/// </summary>
		SqlServer = MsSql
	}
}
