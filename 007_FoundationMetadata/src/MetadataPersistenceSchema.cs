/*
 * Memory-based persistence schema named MetadataPersistenceSchema, into which the bootstrap saves
 * entity definitions.
 */
using Foundation.Persistence;

namespace Foundation.Metadata
{
    public class MetadataPersistenceSchema : MemoryPersistenceSchema
    {
        public MetadataPersistenceSchema()
        {
            Name = "MetadataPersistenceSchema";
        }
    }
}
