/*
 * Wraps a FluentNHibernate identity part for custom maps. Setting methods forward to the wrapped
 * part and return this. GeneratedBy opens a generator builder that returns to this wrapper. Not
 * redirects the wrapper to fluent's negated part, so the next call in the chain is negated.
 */
using System;
using FluentNHibernate.Mapping;

namespace Foundation.Persistence.NHibernate.Mapping.CustomMapping
{
    public class IdentityPart
    {
        /// <summary>
        /// Not readonly, because Not reassigns it.
        /// </summary>
        private FluentNHibernate.Mapping.IdentityPart _innerIdentityPart;

        public IdentityPart(FluentNHibernate.Mapping.IdentityPart innerIdentityPart)
        {
            _innerIdentityPart = innerIdentityPart;
        }

        /// <summary>
        /// A new builder is created on each access, around the fluent builder of the current inner
        /// part.
        /// </summary>
        public IdentityGenerationStrategyBuilder GeneratedBy
        {
            get
            {
                var indentityBuilder = _innerIdentityPart.GeneratedBy;
                return new IdentityGenerationStrategyBuilder(this, indentityBuilder);    
            }
        }

        /// <summary>
        /// The field is replaced with what fluent's Not returns and the wrapper is returned, so
        /// Not.Nullable() reaches fluent as a negated Nullable. Later calls also go to the replaced
        /// part.
        /// </summary>
        public IdentityPart Not
        {
            get
            {
                _innerIdentityPart = _innerIdentityPart.Not;
                return this;
            }
        }

        public IdentityPart Column(string columnName)
        {
            _innerIdentityPart.Column(columnName);
            return this;
        }

        public IdentityPart Length(int length)
        {
            _innerIdentityPart.Length(length);
            return this;
        }

        public IdentityPart Precision(int precision)
        {
            _innerIdentityPart.Precision(precision);
            return this;
        }

        public IdentityPart Scale(int scale)
        {
            _innerIdentityPart.Scale(scale);
            return this;
        }

        public IdentityPart Nullable()
        {
            _innerIdentityPart.Nullable();
            return this;
        }

        public IdentityPart UniqueKey(string keyColumns)
        {
            _innerIdentityPart.UniqueKey(keyColumns);
            return this;
        }

        public IdentityPart CustomSqlType(string sqlType)
        {
            _innerIdentityPart.CustomSqlType(sqlType);
            return this;
        }

        public IdentityPart Index(string key)
        {
            _innerIdentityPart.Index(key);
            return this;
        }

        /// <summary>
        /// The default value is passed as an object, unlike PropertyPart.Default, which takes a
        /// string.
        /// </summary>
        public IdentityPart Default(object value)
        {
            _innerIdentityPart.Default(value);
            return this;
        }

        public IdentityPart CustomType<T>()
        {
            _innerIdentityPart.CustomType<T>();
            return this;
        }

        public IdentityPart CustomType(Type type)
        {
            _innerIdentityPart.CustomType(type);
            return this;
        }
    }
}
