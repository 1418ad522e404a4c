/*
 * Association field for a property that holds a collection of a registered entity; its data type
 * is its own class.
 */
using System;

namespace Foundation.Metadata.Entities.Fields
{
    public class CollectionField : AssociationField
    {
        public CollectionField(EntityDefinition target, String name) : base(target, name)
        {
        }

        public override Type GetDataType()
        {
            return typeof(CollectionField);
        }
    }
}
