/*
 * Wraps a FluentNHibernate one-to-one part and exposes foreign-key and property-ref settings; each
 * method forwards to the wrapped part and returns this.
 */
using System;
using System.Linq.Expressions;
using FluentNHibernate.Mapping;

namespace Foundation.Persistence.NHibernate.Mapping.CustomMapping
{
    public class OneToOnePart<T>
    {
        private readonly FluentNHibernate.Mapping.OneToOnePart<T> _innerOneToOnePart;

        public OneToOnePart(FluentNHibernate.Mapping.OneToOnePart<T> innerOneToOnePart)
        {
            _innerOneToOnePart = innerOneToOnePart;
        }

        public OneToOnePart<T> ForeignKey()
        {
            _innerOneToOnePart.ForeignKey();
            return this;
        }

        /// <summary>
        /// Overload of ForeignKey that gives the constraint an explicit name.
        /// </summary>
        public OneToOnePart<T> ForeignKey(string foreignKeyName)
        {
            _innerOneToOnePart.ForeignKey(foreignKeyName);
            return this;
        }

        /// <summary>
        /// Points the association at the selected property of T instead of its identifier.
        /// </summary>
        public OneToOnePart<T> PropertyRef(Expression<Func<T, object>> expression)
        {
            _innerOneToOnePart.PropertyRef(expression);
            return this;
        }
    }
}
