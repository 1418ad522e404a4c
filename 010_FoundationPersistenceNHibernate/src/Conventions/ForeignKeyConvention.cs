/*
 * Fluent NHibernate reference convention that names the foreign-key constraint of each many-to-one
 * property from the entity name, the property type and the column name built by the shared naming
 * rules.
 */
using Foundation.Persistence.Conventions;
using FluentNHibernate.Conventions;
using FluentNHibernate.Conventions.Instances;
using FluentNHibernate.Conventions.Inspections;

namespace Foundation.Persistence.NHibernate.Conventions
{
    internal class ForeignKeyConvention : IReferenceConvention
    {
        public void Apply(IManyToOneInstance instance)
        {
            // Unlike the column convention, this passes the raw entity type name as the third
            // argument, not the converted table name.
            string columnName = NameConventionApplier.ApplyOnColumn(instance.Property.Name, instance.Property.PropertyType, instance.EntityType.Name);
            string constraintName = NameConventionApplier.ApplyOnForeignKeyConstraint(instance.EntityType.Name, columnName, instance.Property.PropertyType);

            instance.ForeignKey(constraintName);
        }
    }
}
