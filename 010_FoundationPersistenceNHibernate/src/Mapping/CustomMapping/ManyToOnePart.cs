/*
 * Wraps a FluentNHibernate many-to-one part for references from a custom map. Each method forwards
 * to the wrapped part and returns this wrapper. Not instead swaps the wrapped part for fluent's
 * negated one, so the call that follows it, such as Nullable, is negated.
 */
using System;
using System.Linq;
using System.Linq.Expressions;
using FluentNHibernate.Mapping;

namespace Foundation.Persistence.NHibernate.Mapping.CustomMapping
{
    public class ManyToOnePart<T>
    {
        /// <summary>
        /// Not readonly, because Not reassigns it.
        /// </summary>
        private FluentNHibernate.Mapping.ManyToOnePart<T> _innerManyToOnePart;

        public ManyToOnePart(FluentNHibernate.Mapping.ManyToOnePart<T> innerManyToOnePart)
        {
            _innerManyToOnePart = innerManyToOnePart;
        }

        public ManyToOnePart<T> Index(string indexName)
        {
            _innerManyToOnePart.Index(indexName);
            return this;
        }

        public ManyToOnePart<T> ForeignKey()
        {
            _innerManyToOnePart.ForeignKey();
            return this;
        }

        /// <summary>
        /// Sets NHibernate's not-found handling to ignore, so a foreign key that points at a
        /// missing row loads as a null reference instead of failing.
        /// </summary>
        public ManyToOnePart<T> NotFoundIgnore()
        {
            _innerManyToOnePart.NotFound.Ignore();
            return this;
        }

        public ManyToOnePart<T> ForeignKey(string foreignKeyName)
        {
            _innerManyToOnePart.ForeignKey(foreignKeyName);
            return this;
        }

        public ManyToOnePart<T> Column(string name)
        {
            _innerManyToOnePart.Column(name);
            return this;
        }

        /// <summary>
        /// Column-name overload; the names pass through in order.
        /// </summary>
        public ManyToOnePart<T> Columns(params string[] newColumns)
        {
            _innerManyToOnePart.Columns(newColumns);
            return this;
        }

        /// <summary>
        /// Columns are given as member selectors on the referenced type T instead of names.
        /// </summary>
        public ManyToOnePart<T> Columns(params Expression<Func<T, object>>[] newColumns)
        {
            _innerManyToOnePart.Columns(newColumns);
            return this;
        }

        public ManyToOnePart<T> PropertyRef(Expression<Func<T, object>> expression)
        {
            _innerManyToOnePart.PropertyRef(expression);
            return this;
        }

        public ManyToOnePart<T> Nullable()
        {
            _innerManyToOnePart.Nullable();
            return this;
        }

        /// <summary>
        /// Replaces the wrapped part with fluent's Not result and returns this, so Not.Nullable()
        /// ends up not nullable.
        /// </summary>
        public ManyToOnePart<T> Not
        {
            get
            {
                _innerManyToOnePart = _innerManyToOnePart.Not;
                return this;
            }
        }
    }
}
