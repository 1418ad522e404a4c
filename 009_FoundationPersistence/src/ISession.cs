using System;
using System.Linq;

// ReSharper disable once CheckNamespace
namespace Foundation.Persistence
{
    /// <summary>
    /// Interface de abstração de sessão de persistência.
    /// </summary>
    public interface ISession : IDisposable
    {
        /// <summary>
        /// Cria uma consulta no tipo `TEntity`.
        /// </summary>
        /// <typeparam name="TEntity">Tipo escolhido para consulta.</typeparam>
        /// <returns>Resultado da consulta.</returns>
        IQueryable<TEntity> CreateQuery<TEntity>();

        /// <summary>
        /// Cria uma função de busca para a sessão atual (mais informações: documentação de `IFetchStrategy`).
        /// </summary>
        /// <typeparam name="TEntity">Tipo raiz para a função de busca.</typeparam>
        /// <returns>Função de busca montada para o tipo passado.</returns>
        [Obsolete("Utilizar Query<Entity>().Fetch(expression) e FetchMany(expression) através de métodos de extensão disponíveis em 'Foundation.Persistence.NHibernate'.")]
        IFetchStrategy<TEntity> MakeFetchStrategy<TEntity>();

        /// <summary>
        /// Define o tamanho dos lotes que serão retornados na consulta.
        /// </summary>
        /// <param name="batchSize">Tamanho do lote.</param>
        void SetBatchSize(int batchSize);
    }
}
