/*
 * Prepares NHibernate Envers auditing: GetRevisionMapping supplies the mapping of the revision
 * table, and InitializeConfiguration marks the mapped types to audit, names RevisionEntity as the
 * revision entity and attaches the result to the NHibernate configuration.
 */
using System.Collections.Generic;
using System.Linq;
using FluentNHibernate.Mapping;
using Foundation.Metadata;
using NHibernate.Cfg;
using NHibernate.Envers.Configuration.Fluent;

namespace Foundation.Persistence.NHibernate.Versioning
{
    /// <summary>
    /// Sets up Envers auditing for a schema with EnableAudit: the revision entity's mapping, and the
    /// audit of every mapped entity whose conventions do not disable it.
    /// </summary>
    public static class EnversFactory
    {
        public static FluentNHibernate.IMappingProvider GetRevisionMapping()
        {
            return new RevisionEntityMap();
        }

        public static void InitializeConfiguration(IEnumerable<Foundation.Persistence.Mapping.IMappingProvider> mappings, global::NHibernate.Cfg.Configuration configuration)
        {
            var enversConfiguration = new FluentConfiguration();
            foreach (var mapping in mappings)
            {
                var definition = MetadataContext.Entities.FirstOrDefault(x => x.EntityType == mapping.PersistentType);
                // An entity with no definition in MetadataContext is audited too; only a
                // definition with DisableAudit set leaves it out.
                if (definition == null || !definition.PersistenceConventions.DisableAudit)
                {
                    enversConfiguration.Audit(mapping.PersistentType);
                }
            }

            // RevisionEntity's Id and RevisionDate serve as revision number and timestamp;
            // integration comes last so it sees every audited type.
            enversConfiguration.SetRevisionEntity<RevisionEntity>(r => r.Id, r => r.RevisionDate, new FoundationRevisionListener());
            configuration.IntegrateWithEnvers(enversConfiguration);
        }

        private class RevisionEntityMap : ClassMap<RevisionEntity>
        {
            public RevisionEntityMap()
            {
                Table("REVINFO");
                // Native leaves the revision number to the database's own generator.
                Id(x => x.Id).Column("REV").GeneratedBy.Native();
                Map(x => x.RevisionDate).Column("REVTSTMP");
                Map(x => x.Operation).Column("OPERATION");
                References(x => x.User).Column("USER_ID");
            }
        }
    }
}
