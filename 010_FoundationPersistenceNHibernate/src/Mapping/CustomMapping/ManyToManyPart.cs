/*
 * Wraps a FluentNHibernate many-to-many part and exposes the link table name, its two key columns
 * and Inverse. Every method forwards to the wrapped part and returns this for chaining.
 */
using FluentNHibernate.Mapping;

namespace Foundation.Persistence.NHibernate.Mapping.CustomMapping
{
    public class ManyToManyPart<T>
    {
        private readonly FluentNHibernate.Mapping.ManyToManyPart<T> _innerManyToManyPart;

        public ManyToManyPart(FluentNHibernate.Mapping.ManyToManyPart<T> innerManyToManyPart)
        {
            _innerManyToManyPart = innerManyToManyPart;
        }

        public ManyToManyPart<T> ChildKeyColumn(string childKeyColumn)
        {
            _innerManyToManyPart.ChildKeyColumn(childKeyColumn);
            return this;
        }

        public ManyToManyPart<T> ParentKeyColumn(string parentKeyColumn)
        {
            _innerManyToManyPart.ParentKeyColumn(parentKeyColumn);
            return this;
        }

        public ManyToManyPart<T> Table(string name)
        {
            _innerManyToManyPart.Table(name);
            return this;
        }

        /// <summary>
        /// Marks this side as the inverse end, the side NHibernate does not use to write the link
        /// rows.
        /// </summary>
        public ManyToManyPart<T> Inverse()
        {
            _innerManyToManyPart.Inverse();
            return this;
        }
    }
}
