/*
 * Creates the configuration for a DatabaseType by reflection, building the class name from this
 * namespace, the enum name and a fixed suffix.
 */
using System;
using Foundation.Core.Utilities;

namespace Foundation.Persistence.NHibernate.DatabaseConfiguration
{
    internal class DatabaseConfigurationFactory
    {
        private const string ConfiguratioNamePattern = "DatabaseConfiguration";

        public static IDatabaseConfiguration Create(DatabaseType databaseType)
        {
            // For example, DatabaseType.MsSql gives
            // Foundation.Persistence.NHibernate.DatabaseConfiguration.MsSqlDatabaseConfiguration,
            // which Type.GetType can find without an assembly name only because the class is in
            // this assembly.
            var typeFullName = string.Format("{0}.{1}{2}", typeof(DatabaseConfigurationFactory).Namespace, databaseType, ConfiguratioNamePattern);
            var type = Type.GetType(typeFullName);
            return (IDatabaseConfiguration)ReflectionUtility.CreateObject(type);
        }
    }
}
