/*
 * Adapts an ordered ICriteriaProcessor for a concrete entity type so it can be used through the
 * bounded-context type TBoundedContext, as BoundedContextAuditQuery's ordering methods return it.
 * Each method rewrites any predicate over IAuditEntity<TBoundedContext> into one over
 * IAuditEntity<TEntity> with ExpressionUtility.TransformPredicateLambda and calls the wrapped
 * processor. It then rewraps the results as AuditEntity<TBoundedContext> objects with the same
 * entity and revision, in the order the processor returns them.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using Foundation.Core.Utilities;

namespace Foundation.Persistence.NHibernate.Versioning
{
    public class BoundedContextCriteriaProcessor<TBoundedContext, TEntity> : ICriteriaProcessor<TBoundedContext>
        where TEntity : class, TBoundedContext
    {
        private readonly ICriteriaProcessor<TEntity> _criteriaProcessor;

        public BoundedContextCriteriaProcessor(ICriteriaProcessor<TEntity> criteriaProcessor)
        {
            _criteriaProcessor = criteriaProcessor;
        }

        public long Count()
        {
            // Passed straight through because a count involves no entity expression or result.
            return _criteriaProcessor.Count();
        }

        public long Count(Expression<Func<IAuditEntity<TBoundedContext>, bool>> predicate)
        {
            var predicate1 = ExpressionUtility.TransformPredicateLambda<IAuditEntity<TBoundedContext>, IAuditEntity<TEntity>, bool>(predicate);
            return _criteriaProcessor.Count(predicate1);
        }

        public IList<IAuditEntity<TBoundedContext>> ToList()
        {
            var enumerable = _criteriaProcessor.ToList();

            // Copied into a new list of wrappers in the processor's order.
            return enumerable.Select(x => new AuditEntity<TBoundedContext>(x.Entity, x.Revision) as IAuditEntity<TBoundedContext>).ToList();
        }

        public IAuditEntity<TBoundedContext> First()
        {
            var result = _criteriaProcessor.First();

            // There is no null check here, unlike FirstOrDefault, so the empty case is whatever
            // the wrapped First does.
            return new AuditEntity<TBoundedContext>(result.Entity, result.Revision);
        }

        public IAuditEntity<TBoundedContext> First(Expression<Func<IAuditEntity<TBoundedContext>, bool>> predicate)
        {
            var predicate1 = ExpressionUtility.TransformPredicateLambda<IAuditEntity<TBoundedContext>, IAuditEntity<TEntity>, bool>(predicate);

            var result = _criteriaProcessor.First(predicate1);
            return new AuditEntity<TBoundedContext>(result.Entity, result.Revision);
        }

        public IAuditEntity<TBoundedContext> FirstOrDefault()
        {
            var result = _criteriaProcessor.FirstOrDefault();

            // Keeps a null result null instead of wrapping it.
            return result == null ? null : new AuditEntity<TBoundedContext>(result.Entity, result.Revision);
        }

        public IAuditEntity<TBoundedContext> FirstOrDefault(Expression<Func<IAuditEntity<TBoundedContext>, bool>> predicate)
        {
            var predicate1 = ExpressionUtility.TransformPredicateLambda<IAuditEntity<TBoundedContext>, IAuditEntity<TEntity>, bool>(predicate);

            var result = _criteriaProcessor.FirstOrDefault(predicate1);
            return result == null ? null : new AuditEntity<TBoundedContext>(result.Entity, result.Revision);
        }

        public IEnumerable<IAuditEntity<TBoundedContext>> Where(Expression<Func<IAuditEntity<TBoundedContext>, bool>> predicate)
        {
            var predicate1 = ExpressionUtility.TransformPredicateLambda<IAuditEntity<TBoundedContext>, IAuditEntity<TEntity>, bool>(predicate);

            var enumerable = _criteriaProcessor.Where(predicate1);
            // The wrappers are produced lazily, during enumeration.
            return enumerable.Select(x => new AuditEntity<TBoundedContext>(x.Entity, x.Revision));
        }
    }
}
