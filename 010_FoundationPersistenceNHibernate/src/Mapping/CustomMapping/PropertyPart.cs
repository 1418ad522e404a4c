/*
 * Wraps a FluentNHibernate property part so custom maps configure columns through this type.
 * Setting methods forward to the wrapped part and return this. Not swaps the wrapped part for
 * fluent's negated one, so the next call in the chain, such as Nullable or Unique, is negated.
 */
using System;
using FluentNHibernate.Mapping;

namespace Foundation.Persistence.NHibernate.Mapping.CustomMapping
{
    public class PropertyPart
    {
        /// <summary>
        /// Not readonly, because Not reassigns it.
        /// </summary>
        private FluentNHibernate.Mapping.PropertyPart _innerPropertyPart;

        public PropertyPart(FluentNHibernate.Mapping.PropertyPart innerPropertyPart)
        {
            _innerPropertyPart = innerPropertyPart;
        }

        public PropertyPart Column(string columnName)
        {
            _innerPropertyPart.Column(columnName);
            return this;
        }

        public PropertyPart Length(int length)
        {
            _innerPropertyPart.Length(length);
            return this;
        }

        public PropertyPart Nullable()
        {
            _innerPropertyPart.Nullable();
            return this;
        }

        public PropertyPart Index(string index)
        {
            _innerPropertyPart.Index(index);
            return this;
        }

        /// <summary>
        /// Generic form of CustomType; the Type overload does the same for a type known only at run
        /// time.
        /// </summary>
        public PropertyPart CustomType<TCustomtype>()
        {
            _innerPropertyPart.CustomType<TCustomtype>();
            return this;
        }

        public PropertyPart CustomType(Type type)
        {
            _innerPropertyPart.CustomType(type);
            return this;
        }

        public PropertyPart CustomSqlType(string sqlType)
        {
            _innerPropertyPart.CustomSqlType(sqlType);
            return this;
        }

        public PropertyPart Unique()
        {
            _innerPropertyPart.Unique();
            return this;
        }

        /// <summary>
        /// Precision and Scale are separate calls; for example, Precision(18) then Scale(2) gives
        /// 18 digits with 2 after the decimal point.
        /// </summary>
        public PropertyPart Precision(int precision)
        {
            _innerPropertyPart.Precision(precision);
            return this;
        }

        public PropertyPart Scale(int scale)
        {
            _innerPropertyPart.Scale(scale);
            return this;
        }

        /// <summary>
        /// The default is passed as a string, unlike IdentityPart.Default, which takes an object.
        /// </summary>
        public PropertyPart Default(string value)
        {
            _innerPropertyPart.Default(value);
            return this;
        }

        /// <summary>
        /// Example: Not.Nullable() forwards Nullable to the part returned by fluent's Not, which
        /// gives a not-nullable column. The replaced part stays in place for later calls too.
        /// </summary>
        public PropertyPart Not
        {
            get
            {
                _innerPropertyPart = _innerPropertyPart.Not;
                return this;
            }
        }
    }
}
