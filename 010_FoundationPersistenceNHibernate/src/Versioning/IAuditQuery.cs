using System;
using System.Collections.Generic;
using System.Linq.Expressions;

namespace Foundation.Persistence.NHibernate.Versioning
{
    /// <summary>
    /// Represents a criteria query against a set of revisions
    /// </summary>
    public interface IAuditQuery<T>
    {
        /// <summary>
        /// Return the numbers of revision meeting the added criterion
        /// </summary>
        long Count();
        
        /// <summary>
        /// Return the numbers of revision matching the predicate
        /// </summary>
        /// <param name="predicate">predicate</param>
        /// <returns>The count</returns>
        long Count(Expression<Func<IAuditEntity<T>, bool>> predicate);

        /// <summary>
        /// Return the matching list
        /// </summary>
        /// <returns>List of all versioned entities meeting the add criterion</returns>
        IList<IAuditEntity<T>> ToList();

        /// <summary>
        /// Return the first item or null if none
        /// </summary>
        /// <returns>First result of query</returns>
        IAuditEntity<T> First();

        /// <summary>
        /// Return the first item matching the predicate or null if none
        /// </summary>
        /// <param name="predicate">predicate</param>
        /// <returns>First match of query</returns>
        IAuditEntity<T> First(Expression<Func<IAuditEntity<T>, bool>> predicate);
        
        /// <summary>
        /// Return the first item or null if none
        /// </summary>
        /// <returns>First result of query</returns>
        IAuditEntity<T> FirstOrDefault();

        /// <summary>
        /// Return the first item matching the predicate or null if none
        /// </summary>
        /// <param name="predicate">predicate</param>
        /// <returns>First match of query</returns>
        IAuditEntity<T> FirstOrDefault(Expression<Func<IAuditEntity<T>, bool>> predicate);

        /// <summary>
        /// Return enumerable of matching criterion matching predicate.
        /// This is a lazy loaded decendant, so it will keep firing sql statements
        /// while iterating
        /// </summary>
        /// <param name="predicate">predicate</param>
        /// <returns>IEnumerable for criteria matching predicate</returns>
        IEnumerable<IAuditEntity<T>> Where(Expression<Func<IAuditEntity<T>, bool>> predicate);

        /// <summary>
        /// Sort the returned result set by the specified selector in ascending order
        /// </summary>
        /// <param name="selector">Property selector for sorting</param>
        ICriteriaProcessor<T> OrderByAscending<TKey>(Expression<Func<IAuditEntity<T>, TKey>> selector);

        /// <summary>
        /// Sort the returned result set by the specified selector in descending order
        /// </summary>
        /// <param name="selector">Property selector for sorting</param>
        ICriteriaProcessor<T> OrderByDescending<TKey>(Expression<Func<IAuditEntity<T>, TKey>> selector);
    }
}
