/*
 * Queries the audit rows of entity type T through NHibernate Criteria on the entity name
 * "<FullName>_AUD". Every method builds a fresh ICriteria and hands it to a CriteriaProcessor<T>,
 * which runs the count, list, first or filter. The ordering methods return that processor instead,
 * so callers keep querying the ordered criteria. All methods except the parameterless Count start
 * from CreateBaseCriteria, which inner-joins each audit row to its revision and to that revision's
 * user.
 */
using System;
using System.Collections.Generic;
using System.Linq.Expressions;
using NHibernate;
using NHibernate.Criterion;
using NHibernate.SqlCommand;

namespace Foundation.Persistence.NHibernate.Versioning
{
    public class AuditQuery<T> : IAuditQuery<T>
    {
        /// <summary>
        /// The three alias names equal the IAuditEntity&lt;T&gt; property names Entity, Revision
        /// and User.
        /// </summary>
        internal const string EntityAlias = "Entity";
        internal const string RevisionAlias = "Revision";
        internal const string UserAlias = "User";
        
        internal readonly global::NHibernate.ISession Session;
        internal readonly string TypeName;
        internal readonly string UserAssociationPath;
        internal readonly string RevisionAssociationPath;

        public AuditQuery(global::NHibernate.ISession session)
        {
            Session = session;
            // Example: for T = Shop.Order the entity name is "Shop.Order_AUD", the revision path
            // is "Entity.originalId.REV" and the user path is "Revision.User".
            TypeName = string.Format("{0}_AUD", typeof(T).FullName);
            RevisionAssociationPath = string.Format("{0}.originalId.REV", EntityAlias);
            UserAssociationPath = string.Format("{0}.{1}", RevisionAlias, UserAlias);
        }

        public long Count()
        {
            // Unlike the other methods, this criteria has no revision or user joins, so rows are
            // counted without the inner-join filter.
            var criteria = Session.CreateCriteria(TypeName, EntityAlias);

            var queryOperation = new CriteriaProcessor<T>(criteria);
            return queryOperation.Count();
        }

        public long Count(Expression<Func<IAuditEntity<T>, bool>> predicate)
        {
            var criteria = CreateBaseCriteria();

            var queryOperation = new CriteriaProcessor<T>(criteria);
            return queryOperation.Count(predicate);
        }

        public IList<IAuditEntity<T>> ToList()
        {
            var criteria = CreateBaseCriteria();

            var queryOperation = new CriteriaProcessor<T>(criteria);
            return queryOperation.ToList();
        }

        public IAuditEntity<T> First()
        {
            var criteria = CreateBaseCriteria();

            var queryOperation = new CriteriaProcessor<T>(criteria);
            return queryOperation.First();
        }

        public IAuditEntity<T> First(Expression<Func<IAuditEntity<T>, bool>> predicate)
        {
            var criteria = CreateBaseCriteria();

            var queryOperation = new CriteriaProcessor<T>(criteria);
            return queryOperation.First(predicate);
        }

        public IAuditEntity<T> FirstOrDefault()
        {
            var criteria = CreateBaseCriteria();

            var queryOperation = new CriteriaProcessor<T>(criteria);
            return queryOperation.FirstOrDefault();
        }

        public IAuditEntity<T> FirstOrDefault(Expression<Func<IAuditEntity<T>, bool>> predicate)
        {
            var criteria = CreateBaseCriteria();

            var queryOperation = new CriteriaProcessor<T>(criteria);
            return queryOperation.FirstOrDefault(predicate);
        }

        public IEnumerable<IAuditEntity<T>> Where(Expression<Func<IAuditEntity<T>, bool>> predicate)
        {
            var criteria = CreateBaseCriteria();

            var queryOperation = new CriteriaProcessor<T>(criteria);
            return queryOperation.Where(predicate);
        }

        public ICriteriaProcessor<T> OrderByAscending<TKey>(Expression<Func<IAuditEntity<T>, TKey>> selector)
        {
            // ProcessOrder turns the selector's member path into an ascending NHibernate Order; it
            // is added to the criteria before the processor is built, so the returned processor
            // works on the ordered criteria.
            var order = global::NHibernate.Impl.ExpressionProcessor.ProcessOrder(selector, Order.Asc);
            var criteria = CreateBaseCriteria().AddOrder(order);

            return new CriteriaProcessor<T>(criteria);
        }

        public ICriteriaProcessor<T> OrderByDescending<TKey>(Expression<Func<IAuditEntity<T>, TKey>> selector)
        {
            var order = global::NHibernate.Impl.ExpressionProcessor.ProcessOrder(selector, Order.Desc);
            var criteria = CreateBaseCriteria().AddOrder(order);

            return new CriteriaProcessor<T>(criteria);
        }

        /// <summary>
        /// Both joins are inner joins, so an audit row whose revision or revision user cannot be
        /// joined is left out of every result built on this criteria.
        /// </summary>
        internal ICriteria CreateBaseCriteria()
        {
            var entityCriteria = Session.CreateCriteria(TypeName, EntityAlias)
                                        .CreateAlias(RevisionAssociationPath, RevisionAlias, JoinType.InnerJoin)
                                        .CreateAlias(UserAssociationPath, UserAlias, JoinType.InnerJoin);

            return entityCriteria;
        }
    }
}
