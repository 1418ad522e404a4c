using System.Linq;
using Foundation.Metadata;
using Foundation.Metadata.Entities;
using Foundation.Persistence.Conventions;
using FluentNHibernate.Conventions;
using FluentNHibernate.Conventions.Instances;
using FluentNHibernate.Conventions.Inspections;

namespace Foundation.Persistence.NHibernate.Conventions
{
    internal class TableSchemaNameConvention : IClassConvention
    {
        public void Apply(IClassInstance instance)
        {
            // First throws when the entity type has no metadata definition, so every mapped entity
            // needs one.
            var entityDefinition = MetadataContext.Entities.First(x => x.EntityType == instance.EntityType);
            var schema = entityDefinition.DatabaseSchema;
            
            var tableName = NameConventionApplier.ApplyOnTable(instance.EntityType.Name);
            // Schema and table are given apart: schema "sales" and table "ORDER" give sales.ORDER,
            // which PostgreSQL reads, where brackets are SQL Server's.
            instance.Schema(schema);
            instance.Table(tableName);
        }
    }
}
