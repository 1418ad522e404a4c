/*
 * Builds a chain of column-attribute mappers and forwards each attribute to it. The mapper
 * constructed last is asked first. A key that no link recognises reaches NotNullOrEmptyMapper's
 * null sibling and throws.
 */
using FluentNHibernate.Mapping;
using Foundation.Metadata.Entities.Specification;

namespace Foundation.Persistence.NHibernate.Mapping.AttributeMapper
{
    internal class ColumnAttributeMapper : IColumnAttributeMapper
    {
        private readonly IColumnAttributeMapper _attributeMapper;

        public ColumnAttributeMapper()
        {
            // Innermost link; its null sibling makes it the end of the chain.
            _attributeMapper = new NotNullOrEmptyMapper(null);

            _attributeMapper = new DecimalPrecisionMapper(_attributeMapper);
            _attributeMapper = new StringLengthMapper(_attributeMapper);
            _attributeMapper = new DateTimeAttributeMapper(_attributeMapper);
        }

        #region IMapper Members

        public void Map(PropertyPart propertyPart, string keyName, object value)
        {
            _attributeMapper.Map(propertyPart, keyName, value);
        }

        #endregion
    }
}
