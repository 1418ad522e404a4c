/*
 * Wraps a FluentNHibernate component part and exposes only ColumnPrefix, which forwards the prefix
 * to the wrapped part.
 */
using System.Linq.Expressions;
using FluentNHibernate.Mapping;

namespace Foundation.Persistence.NHibernate.Mapping.CustomMapping
{
    public class ComponentPart<T>
    {
        private readonly FluentNHibernate.Mapping.ComponentPart<T> _innerComponentPart;

        public ComponentPart(FluentNHibernate.Mapping.ComponentPart<T> innerComponentPart)
        {
            _innerComponentPart = innerComponentPart;
        }

        public void ColumnPrefix(string prefix)
        {
            _innerComponentPart.ColumnPrefix(prefix);
        }
    }
}
