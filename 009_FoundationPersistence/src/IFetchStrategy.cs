using System;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;

// ReSharper disable once CheckNamespace
namespace Foundation.Persistence
{
    /// <summary>
    /// Define uma estratégia para efetuar a busca de um determinado tipo
    /// </summary>
    /// <typeparam name="TEntity"></typeparam>
    public interface IFetchStrategy<TEntity>
    {
        /// <summary>
        /// Busca nesta estratégio uma determinada proriedade
        /// </summary>
        /// <typeparam name="TProperty">Tipo da propriedade</typeparam>
        /// <param name="propertyAccess">Acessor da propriedade</param>
        /// <returns></returns>
        IFetchStrategy<TEntity> Fetch<TProperty>(Expression<Func<TEntity, TProperty>> propertyAccess);

        /// <summary>
        /// Busca nesta estratégia uma determinada propriedade com sua estratégia própria
        /// </summary>
        /// <typeparam name="TProperty">Tipo da propriedade</typeparam>
        /// <param name="propertyAccess">Acessor da propriedade</param>
        /// <param name="childStrategy">Estratégia para a propriedade</param>
        /// <returns></returns>
        IFetchStrategy<TEntity> Fetch<TProperty>(Expression<Func<TEntity, TProperty>> propertyAccess,
            Action<INestedFetchStrategy<TProperty>> childStrategy);

        /// <summary>
        /// Busca nesta estrategia uma determinada coleção
        /// </summary>
        /// <typeparam name="TProperty">Tipo da coleção</typeparam>
        /// <param name="propertyAccess">Acessor da coleção</param>
        /// <returns></returns>
        IFetchStrategy<TEntity> FetchMany<TProperty>(Expression<Func<TEntity, IEnumerable<TProperty>>> propertyAccess);

        /// <summary>
        /// Busca nesta estratégia uma determinada coleção com a estratégia própria
        /// </summary>
        /// <typeparam name="TProperty"></typeparam>
        /// <param name="propertyAccess"></param>
        /// <param name="childStrategy"></param>
        /// <returns></returns>
        IFetchStrategy<TEntity> FetchMany<TProperty>(Expression<Func<TEntity, IEnumerable<TProperty>>> propertyAccess,
            Action<INestedFetchStrategy<TProperty>> childStrategy);

        /// <summary>
        /// Afeta a estratégia na IQueryable passada
        /// </summary>
        /// <param name="query">IQueryable a ser afetada</param>
        /// <returns></returns>
        IQueryable<TEntity> Affect(IQueryable<TEntity> query);
    }
}
