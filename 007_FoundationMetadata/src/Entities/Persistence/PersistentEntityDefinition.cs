/*
 * Fluent entry point for configuring the persistence mapping of one entity definition. Mapping
 * runs the given callback on a new Mapping<T> built from that definition and returns this, so
 * calls can be chained.
 */
using System;
using Foundation.Core.Utilities;

namespace Foundation.Metadata.Entities.Persistence
{
    class PersistentEntityDefinition<T> : IPersistentEntityDefinition<T> where T: class
    {
        protected EntityDefinition Entity { get; private set; }

        public PersistentEntityDefinition(EntityDefinition entity)
        {
            Contract.Requires<ArgumentNullException>(entity != null, "entity");

            Entity = entity;
        }

        public IPersistentEntityDefinition<T> Mapping(Action<IMapping<T>> mapping)
        {
            // Each call creates a fresh Mapping<T> from the same stored EntityDefinition.
            mapping(new Mapping<T>(Entity));
            return this;
        }
    }
}
