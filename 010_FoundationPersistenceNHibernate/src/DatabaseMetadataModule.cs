/*
 * Persistence module that registers IDatabaseMetadata as its bounded context when its structures
 * are loaded.
 */
using Foundation.Metadata.Entities.Persistence;
using Foundation.Persistence.Metadata;

namespace Foundation.Persistence.NHibernate
{
    public class DatabaseMetadataModule : EntityPersistenceModule
        {
            public override void LoadStructures()
            {
                base.BoundedContext<IDatabaseMetadata>();
            }
        }
}
