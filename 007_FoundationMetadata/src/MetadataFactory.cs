/*
 * In-memory registry of entity definitions that attaches itself to an extensible context: Attach
 * stores it on the context, and Detach sets that slot to null. AddEntity does not check names, so
 * a duplicate is kept, and GetEntity then throws for that name, because Single fails both when
 * nothing matches and when more than one definition matches.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Foundation.Core.Execution;
using Foundation.Core;
using Foundation.Metadata.Entities;

namespace Foundation.Metadata
{
    public class MetadataFactory : IExtension<ExtensibleContext>
    {
        private readonly IList<EntityDefinition> _entities = new List<EntityDefinition>();

        public void AddEntity(EntityDefinition definition)
        {
            _entities.Add(definition);
        }

        public EntityDefinition GetEntity(String name)
        {
            return _entities.Single(e => e.Name == name);
        }

        public void Attach(ExtensibleContext extension)
        {
            extension.Set(this);
        }

        public void Detach(ExtensibleContext extension)
        {
            extension.Set<MetadataFactory>(null);
        }

        public IEnumerable<EntityDefinition> Entities
        {
            get { return _entities; }
        }

        #region Member freeze
        
        public void Freeze()
        {
        }

        #endregion
    }
}
