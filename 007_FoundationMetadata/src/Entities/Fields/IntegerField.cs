using System;

namespace Foundation.Metadata.Entities.Fields
{
    public class IntegerField : Field
    {
        public IntegerField(String name) : base(name)
        {
        }

        /// <summary>
        /// Maps this field kind to int.
        /// </summary>
        public override Type GetDataType()
        {
            return typeof(int);
        }
    }
}
