/*
 * A field whose name is always "ID" and whose data type is always long; its constructor takes no
 * name.
 */
namespace Foundation.Metadata.Entities.Fields
{
    using System;

    public class IdentityField : Field
    {
        public const string DEFAULT_FIELD_NAME = "ID";

        public IdentityField()
            : base(DEFAULT_FIELD_NAME)
        {
        }

        public override Type GetDataType()
        {
            return typeof(long);
        }
    }
}
