/*
 * A field that reports long as its data type under a caller-supplied name, which the base
 * constructor requires to be non-empty.
 */
namespace Foundation.Metadata.Entities.Fields
{
    using System;

    public class LongField : Field
    {
        #region Constructors

        public LongField(string name) : base(name)
        {
        }

        #endregion

        #region Methods

        public override Type GetDataType()
        {
            return typeof (long);
        }

        #endregion
    }
}
