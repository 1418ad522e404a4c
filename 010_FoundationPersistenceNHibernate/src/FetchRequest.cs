/*
 * Wraps an NHibernate eager-fetch request as a queryable with the same provider and expression,
 * and keeps the original so later ThenFetch calls can continue it.
 */
using System.Linq;
using Remotion.Linq;

namespace Foundation.Persistence.NHibernate
{
    public class FetchRequest<TQueried, TFetch> : QueryableBase<TQueried>, IFetchRequest<TQueried, TFetch>
    {

        public global::NHibernate.Linq.INhFetchRequest<TQueried, TFetch> Queryable { get; private set; }

        public FetchRequest(global::NHibernate.Linq.INhFetchRequest<TQueried, TFetch> queryable)
            : base(queryable.Provider, queryable.Expression)
        {
            Queryable = queryable;
        }
    }
}
