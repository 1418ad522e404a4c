/*
 * PostgreSQL 8.2 dialect that stores XML-typed columns as TEXT.
 */
using System.Data;
using NHibernate.Dialect;

namespace Foundation.Persistence.NHibernate
{
    public class CustomPostgreDialect :
        PostgreSQL82Dialect
	{
		public CustomPostgreDialect()
		{
            RegisterColumnType(DbType.Xml, "TEXT");
		}
	}
}
