/*
 * A field whose reported data type is the Type passed to the constructor, stored once and returned
 * unchanged by GetDataType.
 */
using System;
using Foundation.Metadata.Entities.Fields;

namespace Foundation.Metadata.Entities.Fields
{
    public class EnumField : Field
    {
        private readonly Type _extendableEnumType;

        public EnumField(string name, Type extendableEnumType) : base(name)
        {
            _extendableEnumType = extendableEnumType;
        }

        public override Type GetDataType()
        {
            return _extendableEnumType;
        }
    }
}
