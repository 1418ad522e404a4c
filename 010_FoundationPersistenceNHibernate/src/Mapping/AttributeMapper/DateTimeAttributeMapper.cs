/*
 * Maps the DateTimePrecision metadata attribute onto a property's column type and hands every
 * other attribute key to the base mapper. The key is matched without regard to case. The value
 * must be DateTimePrecisionMetadata, and its precision picks either NHibernate's date-only type or
 * DateTimeUserType.
 */
using System;
using FluentNHibernate.Mapping;
using NHibernate.Type;
using Foundation.Metadata.Entities.Specification;
using Foundation.Persistence.NHibernate.CustomDataTypes;

namespace Foundation.Persistence.NHibernate.Mapping.AttributeMapper
{
    internal class DateTimeAttributeMapper : ColumnAttributeMapperBase
    {
        public DateTimeAttributeMapper(IColumnAttributeMapper siblingMapper) : base(siblingMapper)
        {
        }

        public override void Map(PropertyPart propertyPart, string keyName, object value)
        {
            // Example: a key of "datetimeprecision" still matches here, while "DateTimePrecision2"
            // does not and goes to the base mapper.
            if (keyName.Equals("DateTimePrecision", StringComparison.OrdinalIgnoreCase))
            {
                var specification = GetDatePrecisionMetadata(value, keyName);
                // Days maps to NHibernate's date-only type and Miliseconds to DateTimeUserType. Any
                // other enum value stops the mapping with an exception instead of being ignored.
                switch (specification.Precision)
                {
                    case (DateTimePrecision.Days):
                        propertyPart.CustomType<DateType>();
                        break;
                    case (DateTimePrecision.Miliseconds):
                        propertyPart.CustomType<DateTimeUserType>();
                        break;
                    default:
                        throw new InvalidOperationException(
                            "O tipo de precisão de data informado não possui tratamento no mapeamento.");
                }
            }
            else
            {
                // Keys other than DateTimePrecision are left to the base class, which was given
                // the sibling mapper.
                base.Map(propertyPart, keyName, value);
            }
        }

        /// <summary>
        /// The value is checked with an as-cast, so a null value and a value of any other type both
        /// end in InvalidCastException naming the key.
        /// </summary>
        private DateTimePrecisionMetadata GetDatePrecisionMetadata(object value, string keyName)
        {
            var specification = value as DateTimePrecisionMetadata;
            if (specification == null)
            {
                throw new InvalidCastException(
                    string.Format(
                        "O valor do atributo {0} deve ser do tipo {1}.",
                        keyName,
                        typeof (DateTimePrecision).Name));
            }
            return specification;
        }
    }
}
