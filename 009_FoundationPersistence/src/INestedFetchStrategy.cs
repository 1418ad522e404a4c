using System;
using System.Collections.Generic;
using System.Linq.Expressions;

// ReSharper disable once CheckNamespace
namespace Foundation.Persistence
{
    /// <summary>
    /// Define uma estratégia aninhada de busca
    /// </summary>
    /// <typeparam name="TEntity"></typeparam>
    public interface INestedFetchStrategy<TEntity>
    {
        /// <summary>
        /// Busca nesta estratégia a propriedade especificada
        /// </summary>
        /// <typeparam name="TProperty"></typeparam>
        /// <param name="propertyAccess"></param>
        /// <returns></returns>
        INestedFetchStrategy<TEntity> Fetch<TProperty>(Expression<Func<TEntity, TProperty>> propertyAccess);

        /// <summary>
        /// Busca nesta estratégia a coleção especificada
        /// </summary>
        /// <typeparam name="TProperty"></typeparam>
        /// <param name="propertyAccess"></param>
        /// <returns></returns>
        INestedFetchStrategy<TEntity> FetchMany<TProperty>(Expression<Func<TEntity, IEnumerable<TProperty>>> propertyAccess);
    }
}
