/*
 * For a column whose type passes IsEntity, builds a foreign key column name from the FK prefix,
 * the type name after ApplyOnTable, and the given name. For example, FK_, that result, _, then
 * PKID. It returns other names unchanged.
 */
namespace Foundation.Persistence.Conventions
{
    using System;
    using Core.Utilities;

    internal class ForeignKeyColumnConvention : IPersistenceNameConvention
    {
        private const string ForeignKeyPrefix = "FK";
        private readonly Type _columnType;

        public ForeignKeyColumnConvention(Type columnType)
        {
            _columnType = columnType;
        }

        public string Apply(string name)
        {
            if (_columnType.IsEntity())
            {
                string entityName = NameConventionApplier.ApplyOnTable(_columnType.Name);
                return string.Format("{0}_{1}_{2}", ForeignKeyPrefix, entityName, name);
            }

            return name;
        }
    }
}
