/*
 * Describes one entity by name: its fields, annotations, bounded contexts, persistence settings
 * and metadata definitions. The constructor starts every collection as an empty list and the
 * schema as dbo, so callers can add to them at once. Annotations can only be added through
 * AddAnnotation and are read back as an enumerable.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Foundation.Bootstrap;
using Foundation.Core;
using Castle.Core.Logging;
using Foundation.Core.Utilities;
using Foundation.Metadata.Entities.Persistence;

namespace Foundation.Metadata.Entities
{
    public class EntityDefinition
    {
        private readonly IList<Annotation> _annotations;

        public String Name { get; private set; }
        public IEnumerable<Annotation> Annotations { get { return _annotations; } }
        public List<Field> Fields { get; set; }
        public Type EntityType { get; set; }
        public IList<Type> BoundedContexts { get; set; }
        public String PersistenceModelName { get; set; }
        public String DatabaseSchema { get; set; }
        public Boolean Importable { get; set; }
        public Boolean Exportable { get; set; }
        public EntityConventions PersistenceConventions { get; set; }
        public IList<MetadataDefinition> MetadataDefinitions { get; private set; }
        public IBaseMapping CustomMapping { get; set; }

        public EntityDefinition(String name)
        {
            // Only null is rejected; an empty name passes.
            Contract.Requires<ArgumentNullException>(name != null);
            Name = name;
            DatabaseSchema = "dbo";
            Fields = new List<Field>();
            _annotations = new List<Annotation>();
            MetadataDefinitions = new List<MetadataDefinition>();
            BoundedContexts = new List<Type>();
        }

        public void AddAnnotation(Annotation annotation)
        {
            _annotations.Add(annotation);
        }

        public Field GetField(String name)
        {
            // Uses ordinal, case-sensitive string equality, and First throws
            // InvalidOperationException when no field has that name.
            return Fields.First(f => f.Name == name);
        }
    }
}
