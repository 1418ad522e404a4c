/*
 * Holds the primary-key column name and the identifier property name that persistence mappings can
 * share.
 */
using Foundation.Core;
using Foundation.Core.Utilities;

namespace Foundation.Persistence.NHibernate
{
    public static class Constants
    {
        public static string IdPropertyName { get; private set; }

        static Constants()
        {
            // Read from the ID member of EntityBase through the lambda, so the value follows that
            // property's actual name.
            IdPropertyName = Utility.ToEntity<EntityBase>().GetProperty(entity => entity.ID).Name;
        }

        public const string PrimaryKeyColumnName = "PKID";
    }
}
