/*
 * Maps the StringLength attribute to the column length and passes every other key to the next
 * mapper.
 */
using System;
using FluentNHibernate;
using FluentNHibernate.Mapping;

namespace Foundation.Persistence.NHibernate.Mapping.AttributeMapper
{
    internal class StringLengthMapper : ColumnAttributeMapperBase
    {
        public StringLengthMapper(IColumnAttributeMapper siblingMapper)
            : base(siblingMapper)
        { }

        #region IMapper Members
        public override void Map(PropertyPart propertyPart, string keyName, object value)
        {
            if (keyName.Equals("StringLength", StringComparison.OrdinalIgnoreCase))
            {
                int length = 0;
                // A missing value is reported as a missing Length argument rather than being
                // mapped to length 0.
                if (object.Equals(value, null))
                {
                    throw new InvalidOperationException(string.Format("Não foi possível encontrar o argumento {0} na lista de argumentos do atributo {1}.", "Length", keyName));
                }
                // The value is parsed from its string form, so a boxed 255 and the string "255"
                // both give Length(255), while "12.5" or "abc" raise InvalidCastException.
                if (!int.TryParse(value.ToString(), out length))
                {
                    throw new InvalidCastException(string.Format("O valor do atributo {0} deve ser do tipo Int32.",keyName));
                }
                propertyPart.Length(length);
            }
            else
            {
                base.Map(propertyPart, keyName, value);
            }
        }
        #endregion
    }
}
