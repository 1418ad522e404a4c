// Stand-in for NHibernate.Envers (not served): the fluent audit configuration; it only records what
// is asked of it.
using System;
using System.Collections.Generic;
using System.Linq.Expressions;
using NHibernate.Envers.Configuration.Store;

namespace NHibernate.Envers.Configuration.Fluent
{
    public class FluentConfiguration : IMetaDataProvider
    {
        private readonly List<System.Type> _audited = new List<System.Type>();

        public void Audit(System.Type entity)
        {
            _audited.Add(entity);
        }

        public void SetRevisionEntity<T>(Expression<Func<T, object>> revisionNumber, Expression<Func<T, object>> revisionTimestamp, IRevisionListener revisionListener)
        {
        }
    }
}

namespace NHibernate.Envers.Configuration.Store
{
    public interface IMetaDataProvider
    {
    }
}
