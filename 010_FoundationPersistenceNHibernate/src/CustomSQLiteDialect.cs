/*
 * SQLite dialect that adds TEXT for XML columns and DATETIME for DateTime2 columns on top of the
 * base mappings.
 */
using System.Data;
using NHibernate.Dialect;

namespace Foundation.Persistence.NHibernate
{
    public class CustomSQLiteDialect : SQLiteDialect
    {
        protected override void RegisterColumnTypes()
        {
            // The base types are registered first, and the two calls after it set the names for
            // XML and DateTime2.
            base.RegisterColumnTypes();

            RegisterColumnType(DbType.Xml, "TEXT");
            RegisterColumnType(DbType.DateTime2, "DATETIME");
        }
    }
}
