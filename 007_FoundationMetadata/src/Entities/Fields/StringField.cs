/*
 * Field with data type string, built by PrimitiveFieldFactory for String properties.
 */
using System;

namespace Foundation.Metadata.Entities.Fields
{
    public class StringField : Field
    {
        public StringField(String name) : base(name)
        {
        }

        public override Type GetDataType()
        {
            return typeof(string);
        }
    }
}
