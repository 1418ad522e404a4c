/*
 * Field with data type System.Type, built by CustomFieldFactory.
 */
using System;

namespace Foundation.Metadata.Entities.Fields
{
    public class TypeField : Field
    {
        public TypeField(String name) : base(name)
        {
        }

        public override Type GetDataType()
        {
            return typeof(Type);
        }
    }
}
