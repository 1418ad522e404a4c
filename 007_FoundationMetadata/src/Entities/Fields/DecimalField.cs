/*
 * Field with data type decimal, built by PrimitiveFieldFactory for Decimal properties.
 */
using System;

namespace Foundation.Metadata.Entities.Fields
{
    public class DecimalField : Field
    {
        public DecimalField(String name) : base(name)
        {
        }

        public override Type GetDataType()
        {
            return typeof(decimal);
        }
    }
}
