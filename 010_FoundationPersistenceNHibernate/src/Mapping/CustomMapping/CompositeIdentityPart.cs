/*
 * Wraps a FluentNHibernate composite-identity part so custom mappings can declare composite keys
 * without using the fluent type directly. Each method forwards to the wrapped part and returns
 * this wrapper, so key parts chain in declaration order.
 */
using System;
using System.Linq.Expressions;
using FluentNHibernate.Mapping;

namespace Foundation.Persistence.NHibernate.Mapping.CustomMapping
{
    public class CompositeIdentityPart<T>
    {
        private readonly FluentNHibernate.Mapping.CompositeIdentityPart<T> _innerCompositeIdentityPart;

        public CompositeIdentityPart(FluentNHibernate.Mapping.CompositeIdentityPart<T> innerCompositeIdentityPart)
        {
            _innerCompositeIdentityPart = innerCompositeIdentityPart;
        }

        public CompositeIdentityPart<T> KeyProperty(Expression<Func<T, object>> expression)
        {
            _innerCompositeIdentityPart.KeyProperty(expression);
            return this;
        }

        /// <summary>
        /// Same as the one-argument form, but names the key column explicitly.
        /// </summary>
        public CompositeIdentityPart<T> KeyProperty(Expression<Func<T, object>> expression,
                                                    string columnName)
        {
            _innerCompositeIdentityPart.KeyProperty(expression, columnName);
            return this;
        }

        public CompositeIdentityPart<T> KeyReference(Expression<Func<T, object>> expression)
        {
            _innerCompositeIdentityPart.KeyReference(expression);
            return this;
        }

        /// <summary>
        /// The column names are forwarded as given, for a reference whose key is spread over
        /// several columns.
        /// </summary>
        public CompositeIdentityPart<T> KeyReference(Expression<Func<T, object>> expression,
                                                     params string[] columnNames)
        {
            _innerCompositeIdentityPart.KeyReference(expression, columnNames);
            return this;
        }
    }
}
