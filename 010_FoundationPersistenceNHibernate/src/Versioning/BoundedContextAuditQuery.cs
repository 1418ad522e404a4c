/*
 * Exposes audit queries for a bounded-context type by delegating to an IAuditQuery for its
 * concrete entity type TEntity. Predicates and selectors written against
 * IAuditEntity<TBoundedContext> are rewritten by ExpressionUtility.TransformPredicateLambda into
 * lambdas over IAuditEntity<TEntity> before being passed on. Each returned IAuditEntity<TEntity>
 * is rewrapped as an AuditEntity<TBoundedContext> that holds the same entity object and revision.
 * The constraint TEntity : TBoundedContext lets the entity be handed over without conversion.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using Foundation.Core.Utilities;

namespace Foundation.Persistence.NHibernate.Versioning
{
    public class BoundedContextAuditQuery<TBoundedContext, TEntity> : IAuditQuery<TBoundedContext>
        where TEntity : class, TBoundedContext
    {
        private readonly IAuditQuery<TEntity> _innerAuditQuery;

        public BoundedContextAuditQuery(IAuditQuery<TEntity> innerAuditQuery)
        {
            _innerAuditQuery = innerAuditQuery;
        }

        public long Count()
        {
            // Needs no rewriting because no expression or entity crosses the type boundary.
            return _innerAuditQuery.Count();
        }

        public long Count(Expression<Func<IAuditEntity<TBoundedContext>, bool>> predicate)
        {
            var predicate1 = ExpressionUtility.TransformPredicateLambda<IAuditEntity<TBoundedContext>, IAuditEntity<TEntity>, bool>(predicate);
            return _innerAuditQuery.Count(predicate1);
        }

        public IList<IAuditEntity<TBoundedContext>> ToList()
        {
            var enumerable = _innerAuditQuery.ToList();

            // Materialised at once with ToList, so the caller gets a separate list of new
            // wrappers.
            return enumerable.Select(x => new AuditEntity<TBoundedContext>(x.Entity, x.Revision) as IAuditEntity<TBoundedContext>).ToList();
        }

        public IAuditEntity<TBoundedContext> First()
        {
            var result = _innerAuditQuery.First();

            // Unlike FirstOrDefault there is no null check here, so the empty case is whatever the
            // inner First does.
            return new AuditEntity<TBoundedContext>(result.Entity, result.Revision);
        }

        public IAuditEntity<TBoundedContext> First(Expression<Func<IAuditEntity<TBoundedContext>, bool>> predicate)
        {
            var predicate1 = ExpressionUtility.TransformPredicateLambda<IAuditEntity<TBoundedContext>, IAuditEntity<TEntity>, bool>(predicate);

            var result = _innerAuditQuery.First(predicate1);
            return new AuditEntity<TBoundedContext>(result.Entity, result.Revision);
        }

        public IAuditEntity<TBoundedContext> FirstOrDefault()
        {
            var result = _innerAuditQuery.FirstOrDefault();

            // A null result stays null; any match is rewrapped.
            return result == null ? null : new AuditEntity<TBoundedContext>(result.Entity, result.Revision);
        }

        public IAuditEntity<TBoundedContext> FirstOrDefault(Expression<Func<IAuditEntity<TBoundedContext>, bool>> predicate)
        {
            var predicate1 = ExpressionUtility.TransformPredicateLambda<IAuditEntity<TBoundedContext>, IAuditEntity<TEntity>, bool>(predicate);

            var result = _innerAuditQuery.FirstOrDefault(predicate1);
            return result == null ? null : new AuditEntity<TBoundedContext>(result.Entity, result.Revision);
        }

        public IEnumerable<IAuditEntity<TBoundedContext>> Where(Expression<Func<IAuditEntity<TBoundedContext>, bool>> predicate)
        {
            var predicate1 = ExpressionUtility.TransformPredicateLambda<IAuditEntity<TBoundedContext>, IAuditEntity<TEntity>, bool>(predicate);

            var enumerable = _innerAuditQuery.Where(predicate1);
            // Select is lazy: wrappers are created while the caller enumerates, and new ones on
            // each enumeration.
            return enumerable.Select(x => new AuditEntity<TBoundedContext>(x.Entity, x.Revision));
        }

        public ICriteriaProcessor<TBoundedContext> OrderByAscending<TKey>(Expression<Func<IAuditEntity<TBoundedContext>, TKey>> selector)
        {
            // The selector gets the same rewrite as predicates, with TKey as the result type, and
            // the inner ordered processor is wrapped so its results are converted the same way.
            var selector1 = ExpressionUtility.TransformPredicateLambda<IAuditEntity<TBoundedContext>, IAuditEntity<TEntity>, TKey>(selector);

            var criteriaProcessor = _innerAuditQuery.OrderByAscending(selector1);
            
            return new BoundedContextCriteriaProcessor<TBoundedContext, TEntity>(criteriaProcessor);
        }

        public ICriteriaProcessor<TBoundedContext> OrderByDescending<TKey>(Expression<Func<IAuditEntity<TBoundedContext>, TKey>> selector)
        {
            var selector1 = ExpressionUtility.TransformPredicateLambda<IAuditEntity<TBoundedContext>, IAuditEntity<TEntity>, TKey>(selector);

            var criteriaProcessor = _innerAuditQuery.OrderByDescending(selector1);
            return new BoundedContextCriteriaProcessor<TBoundedContext, TEntity>(criteriaProcessor);
        }
    }
}
