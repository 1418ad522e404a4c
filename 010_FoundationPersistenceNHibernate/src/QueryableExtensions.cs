/*
 * Exposes NHibernate's eager fetching through the IFetchRequest wrapper, so callers can chain
 * Fetch and ThenFetch calls without handling NHibernate types. Each method forwards to
 * EagerFetchingExtensionMethods and wraps the result in a new FetchRequest.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;

namespace Foundation.Persistence.NHibernate
{
    public static class QueryableExtensions
    {
        public static IFetchRequest<T, TReturn> Fetch<T, TReturn>(this IQueryable<T> query, Expression<Func<T, TReturn>> expression)
        {
            var nhibernateFetchRequest = global::NHibernate.Linq.EagerFetchingExtensionMethods.Fetch<T, TReturn>(query, expression);
            return new FetchRequest<T,TReturn>(nhibernateFetchRequest);
        }

        public static IFetchRequest<T, TReturn> FetchMany<T, TReturn>(this IQueryable<T> query, Expression<Func<T, IEnumerable<TReturn>>> expression)
        {
            // TReturn is the element type, so a following ThenFetch starts from a single element,
            // as in orders.FetchMany(o => o.Lines).ThenFetch(l => l.Product).
            var nhibernateFetchRequest = global::NHibernate.Linq.EagerFetchingExtensionMethods.FetchMany<T, TReturn>(query, expression);
            return new FetchRequest<T, TReturn>(nhibernateFetchRequest);
        }

        public static IFetchRequest<TQueried, TRelated> ThenFetch<TQueried, TFetch, TRelated>(this IFetchRequest<TQueried, TFetch> query, Expression<Func<TFetch, TRelated>> expression)
        {
            // NHibernate's ThenFetch needs its own fetch request, so the wrapped request is taken
            // from Queryable rather than passing the wrapper itself.
            var nhibernateFetchRequest = global::NHibernate.Linq.EagerFetchingExtensionMethods.ThenFetch<TQueried, TFetch, TRelated>(query.Queryable, expression);
            return new FetchRequest<TQueried, TRelated>(nhibernateFetchRequest);
        }

        public static IFetchRequest<TQueried, TRelated> ThenFetchMany<TQueried, TFetch, TRelated>(this IFetchRequest<TQueried, TFetch> query, Expression<Func<TFetch, IEnumerable<TRelated>>> expression)
        {
            var nhibernateFetchRequest = global::NHibernate.Linq.EagerFetchingExtensionMethods.ThenFetchMany<TQueried, TFetch, TRelated>(query.Queryable, expression);
            return new FetchRequest<TQueried, TRelated>(nhibernateFetchRequest);
        }
    }
}
