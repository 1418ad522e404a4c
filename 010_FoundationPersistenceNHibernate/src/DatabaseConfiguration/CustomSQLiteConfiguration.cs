using FluentNHibernate.Cfg.Db;

namespace Foundation.Persistence.NHibernate.DatabaseConfiguration
{
    /// <summary>
    /// FluentNHibernate configuration of a SQLite file: the framework's SQLite dialect, over Mono's
    /// SQLite provider (MonoSqliteDriver).
    /// </summary>
    public class CustomSQLiteConfiguration : PersistenceConfiguration<CustomSQLiteConfiguration>
    {
        public static CustomSQLiteConfiguration Standard
        {
            get { return new CustomSQLiteConfiguration(); }
        }

        public CustomSQLiteConfiguration()
        {
            Driver<MonoSqliteDriver>();
            Dialect<CustomSQLiteDialect>();
            Raw("query.substitutions", "true=1;false=0");
        }

        public CustomSQLiteConfiguration UsingFile(string fileName)
        {
            return ConnectionString(string.Format("Data Source={0};Version=3;New=True;", fileName));
        }
    }
}
