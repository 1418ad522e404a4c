namespace Foundation.Persistence.NHibernate.DatabaseConfiguration
{
    /// <summary>
    /// DatabaseType.SqlServer is MsSql under another name; the factory finds the configuration by the
    /// enum's name, which for that value may come out as either, so both names lead to the SQL Server one.
    /// </summary>
    internal class SqlServerDatabaseConfiguration : MsSqlDatabaseConfiguration
    {
    }
}
