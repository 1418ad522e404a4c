/*
 * Turns the NotNullValue and NotNullOrEmptyValue attributes into a NOT NULL column and passes any
 * other key to the next mapper. In ColumnAttributeMapper it is the innermost link, so an unmatched
 * key ends in the base class exception.
 */
using System;
using FluentNHibernate.Mapping;
using Foundation.Metadata.Entities.Specification;

namespace Foundation.Persistence.NHibernate.Mapping.AttributeMapper
{
    internal class NotNullOrEmptyMapper : ColumnAttributeMapperBase
    {
        public NotNullOrEmptyMapper(IColumnAttributeMapper siblingMapper)
            : base(siblingMapper)
        { }

        #region IMapper Members
        public override void Map(PropertyPart propertyPart, string keyName, object value)
        {
            // Both keys, compared ignoring case, give the same result. Nothing at column level
            // tells empty values apart from null.
            if (keyName.Equals("NotNullValue", StringComparison.OrdinalIgnoreCase) ||
               keyName.Equals("NotNullOrEmptyValue", StringComparison.OrdinalIgnoreCase))
            {
                propertyPart.Not.Nullable();
            }
            else
            {
                base.Map(propertyPart, keyName, value);
            }
        }
        #endregion
    }
}
