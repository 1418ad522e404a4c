/*
 * Wraps a FluentNHibernate reference-component part returned by CustomMap.Component and exposes
 * only ColumnPrefix. ColumnPrefix forwards the prefix to the wrapped part and ends the chain by
 * returning nothing.
 */
using System.Linq.Expressions;
using FluentNHibernate.Mapping;

namespace Foundation.Persistence.NHibernate.Mapping.CustomMapping
{
    public class ReferenceComponentPart<T>
    {
        private readonly FluentNHibernate.Mapping.ReferenceComponentPart<T> _innerReferenceComponentPart;

        public ReferenceComponentPart(FluentNHibernate.Mapping.ReferenceComponentPart<T> innerReferenceComponentPart)
        {
            _innerReferenceComponentPart = innerReferenceComponentPart;
        }

        public void ColumnPrefix(string prefix)
        {
            _innerReferenceComponentPart.ColumnPrefix(prefix);
        }
    }
}
