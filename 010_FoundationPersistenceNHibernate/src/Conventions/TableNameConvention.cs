/*
 * Fluent NHibernate class convention that sets each entity's table name by passing the entity
 * type's name through the shared table naming rule.
 */
using Foundation.Persistence.Conventions;
using FluentNHibernate.Conventions;
using FluentNHibernate.Conventions.Instances;
using FluentNHibernate.Conventions.Inspections;

namespace Foundation.Persistence.NHibernate.Conventions
{
    internal class TableNameConvention : IClassConvention
    {
        public void Apply(IClassInstance instance)
        {
            var tableName = NameConventionApplier.ApplyOnTable(instance.EntityType.Name);
            instance.Table(tableName);
        }
    }
}
