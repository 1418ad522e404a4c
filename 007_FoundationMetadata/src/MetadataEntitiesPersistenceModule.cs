/*
 * Persistence module that registers EntityDefinition under the name MetadataPersistence and
 * declares three field factories: primitives, then associations, then Type properties.
 */
using Foundation.Metadata.Entities;
using Foundation.Metadata.Entities.Persistence;
using Foundation.Metadata.Entities.Fields;
using Foundation.Core;

namespace Foundation.Metadata
{
    public class MetadataEntitiesPersistenceModule : EntityPersistenceModule
    {
        public override void LoadStructures()
        {
            Define<EntityDefinition>("MetadataPersistence");
        }

        public override void LoadFieldFactories()
        {
            DefineFieldFactory<PrimitiveFieldFactory>();
            DefineFieldFactory<AssociationsFieldFactory>();
            DefineFieldFactory<CustomFieldFactory>();
        }
    }
}
