/*
 * Handles the DecimalPrecisionScale attribute by setting column precision and scale, and passes
 * every other key down the chain.
 */
using System;
using FluentNHibernate;
using Foundation.Metadata.Entities.Specification;
using FluentNHibernate.Mapping;

namespace Foundation.Persistence.NHibernate.Mapping.AttributeMapper
{
    internal class DecimalPrecisionMapper : ColumnAttributeMapperBase
    {
        public DecimalPrecisionMapper(IColumnAttributeMapper siblingMapper)
            : base(siblingMapper)
        { }

        #region IMapper Members
        public override void Map(PropertyPart propertyPart, string keyName, object value)
        {
            // The key is matched ignoring case, so "decimalprecisionscale" is handled too.
            if (keyName.Equals("DecimalPrecisionScale", StringComparison.OrdinalIgnoreCase))
            {
                // The value is expected to be a DecimalPrecisionMetadata. Both of its parts are
                // cast to int for the fluent calls; for example, Precision 18 and Scale 2 give the
                // column precision 18 and scale 2.
                DecimalPrecisionMetadata item = value as DecimalPrecisionMetadata;

                propertyPart.Precision((int)item.Precision);
                propertyPart.Scale((int)item.Scale);
            }
            else
            {
                base.Map(propertyPart, keyName, value);
            }
        }
        #endregion
    }
}
