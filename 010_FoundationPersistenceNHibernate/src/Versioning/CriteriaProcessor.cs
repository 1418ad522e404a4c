/*
 * Reads audit history through an NHibernate criteria: each method clones the stored criteria, may
 * add a predicate translated to a criterion, and maps every result row into an AuditEntity pairing
 * the entity with its revision. Counting uses a row-count projection instead of loading rows.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using NHibernate;
using NHibernate.Criterion;
using NHibernate.Transform;

namespace Foundation.Persistence.NHibernate.Versioning
{
    /// <summary>
    /// Runs an audit criteria (root alias "Entity", joined to "Revision" and its "User"); predicates over
    /// IAuditEntity&lt;T&gt; become criteria on those aliases. Each call works on a copy, so the criteria
    /// given is never changed.
    /// </summary>
    public class CriteriaProcessor<T> : ICriteriaProcessor<T>
    {
        private readonly ICriteria _criteria;

        public CriteriaProcessor(ICriteria criteria)
        {
            _criteria = criteria;
        }

        public long Count()
        {
            // The row-count result is converted to long whatever numeric type comes back.
            return Convert.ToInt64(CriteriaTransformer.TransformToRowCount(_criteria).UniqueResult());
        }

        public long Count(Expression<Func<IAuditEntity<T>, bool>> predicate)
        {
            return Convert.ToInt64(CriteriaTransformer.TransformToRowCount(Filter(predicate)).UniqueResult());
        }

        public IList<IAuditEntity<T>> ToList()
        {
            return Read(CriteriaTransformer.Clone(_criteria)).ToList();
        }

        public IAuditEntity<T> First()
        {
            // SetMaxResults(1) limits the query to one row; First still throws
            // InvalidOperationException when there is none, while FirstOrDefault returns null.
            return Read(CriteriaTransformer.Clone(_criteria).SetMaxResults(1)).First();
        }

        public IAuditEntity<T> First(Expression<Func<IAuditEntity<T>, bool>> predicate)
        {
            return Read(Filter(predicate).SetMaxResults(1)).First();
        }

        public IAuditEntity<T> FirstOrDefault()
        {
            return Read(CriteriaTransformer.Clone(_criteria).SetMaxResults(1)).FirstOrDefault();
        }

        public IAuditEntity<T> FirstOrDefault(Expression<Func<IAuditEntity<T>, bool>> predicate)
        {
            return Read(Filter(predicate).SetMaxResults(1)).FirstOrDefault();
        }

        public IEnumerable<IAuditEntity<T>> Where(Expression<Func<IAuditEntity<T>, bool>> predicate)
        {
            return Read(Filter(predicate));
        }

        private ICriteria Filter(Expression<Func<IAuditEntity<T>, bool>> predicate)
        {
            // ExpressionProcessor turns the lambda into a criterion; a predicate it cannot
            // translate makes it throw.
            return CriteriaTransformer.Clone(_criteria).Add(global::NHibernate.Impl.ExpressionProcessor.ProcessExpression(predicate));
        }

        /// <summary>
        /// Lazy: the query runs when the result is enumerated, and again on each enumeration, so
        /// Where returns before touching the database.
        /// </summary>
        private static IEnumerable<IAuditEntity<T>> Read(ICriteria criteria)
        {
            // Makes each row a dictionary keyed by alias; this changes the criteria passed in,
            // which is always a clone here.
            criteria.SetResultTransformer(Transformers.AliasToEntityMap);
            foreach (IDictionary row in criteria.List())
            {
                yield return new AuditEntity<T>((T)row[AuditQuery<T>.EntityAlias], (RevisionEntity)row[AuditQuery<T>.RevisionAlias]);
            }
        }
    }
}
