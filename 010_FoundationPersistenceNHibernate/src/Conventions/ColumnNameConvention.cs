/*
 * Fluent NHibernate property convention that names each mapped column from the property's name and
 * type, passing the entity's converted table name so the column rule can depend on it.
 */
using Foundation.Persistence.Conventions;
using FluentNHibernate.Conventions.Instances;
using FluentNHibernate.Conventions.Inspections;
using FluentNHibernate.Conventions;

namespace Foundation.Persistence.NHibernate.Conventions
{
    internal class ColumnNameConvention : IPropertyConvention
    {
        public void Apply(IPropertyInstance instance)
        {
            var member = instance.Property;
            var tableName = NameConventionApplier.ApplyOnTable(instance.EntityType.Name);
            string columnName = NameConventionApplier.ApplyOnColumn(member.Name, member.PropertyType, tableName);

            instance.Column(columnName);
        }
    }
}
