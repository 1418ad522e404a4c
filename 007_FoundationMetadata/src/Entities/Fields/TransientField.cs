/*
 * Field that FieldLoader uses for properties no factory recognises. It reports the property's own
 * type as its data type, and that type must not be null.
 */
using System;
using Foundation.Core.Utilities;

namespace Foundation.Metadata.Entities.Fields
{
    public class TransientField : Field
    {
        private Type _valueType;

        public TransientField(String name, Type valueType) : base(name)
        {
            Contract.Requires<ArgumentNullException>(valueType != null, "valueType");
            _valueType = valueType;
        }

        public override Type GetDataType()
        {
            return _valueType;
        }
    }
}
