/*
 * Field with data type bool, built by PrimitiveFieldFactory for Boolean properties.
 */
using System;

namespace Foundation.Metadata.Entities.Fields
{
    public class BooleanField : Field
    {
        public BooleanField(String name) : base(name)
        {
        }

        public override Type GetDataType()
        {
            return typeof(bool);
        }
    }
}
