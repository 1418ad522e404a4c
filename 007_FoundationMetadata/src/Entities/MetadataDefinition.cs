/*
 * Pairs a property name with attribute values; MetadataPersistenceMapping applies them to the
 * field of that name, ignoring case.
 */
using System.Collections.Generic;

namespace Foundation.Metadata.Entities
{
    public class MetadataDefinition
    {
        public MetadataDefinition(string propertyName, IDictionary<string, object> definitions)
        {
            PropertyName = propertyName;
            Definitions = definitions;
        }

        public string PropertyName { get; private set; }

        public IDictionary<string, object> Definitions { get; private set; }
    }
}
