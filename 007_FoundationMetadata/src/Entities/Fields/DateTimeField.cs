/*
 * Field with data type DateTime, built by PrimitiveFieldFactory for DateTime properties.
 */
using System;

namespace Foundation.Metadata.Entities.Fields
{
    public class DateTimeField : Field
    {
        public DateTimeField(String name) : base(name)
        {
        }

        public override Type GetDataType()
        {
            return typeof(DateTime);
        }
    }
}
