using System;
using System.Linq;
using Foundation.Core;

// ReSharper disable once CheckNamespace
namespace Foundation.Persistence
{
    /// <summary>
    /// Interface de acesso aos dados
    /// Volátil. Ainda em maturação.
    /// </summary>
    public interface IRepository
    {
        /// <summary>
        /// Cria uma instância do tipo informado
        /// </summary>
        /// <typeparam name="T">Tipo de instância</typeparam>
        /// <returns></returns>
        T Create<T>();

        /// <summary>
        /// Efetua uma consulta no tipo informado
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <returns></returns>
        IQueryable<T> Query<T>();

        /// <summary>
        /// Grava uma instância de um tipo
        /// </summary>
        /// <typeparam name="T">Tipo da entidade</typeparam>
        /// <param name="entity">Instância da entidade a ser gravada</param>
        void Save<T>(T entity);

        /// <summary>
        /// Atualiza a entidade informada
        /// </summary>
        /// <typeparam name="T">Tipo da entidade</typeparam>
        /// <param name="entity">Instância da entidade a ser atualizada</param>
        void Update<T>(T entity);

        /// <summary>
        /// Remove a entidade informada
        /// </summary>
        /// <typeparam name="T">Tipo da entidade</typeparam>
        /// <param name="entity">Instância da entidade a ser removida</param>
        void Remove<T>(T entity);

        /// <summary>
        /// Este método salva ou atualiza dependendo da situação da entidade
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="entity"></param>
        void SaveorUpdate<T>(T entity);

        /// <summary>
        /// Este método remove a entidade do cache da persistência
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="entity"></param>
        void Evict<T>(T entity);

        /// <summary>
        /// Retorna uma estratégia de busca para um determinado tipo
        /// </summary>
        /// <typeparam name="T">Tipo para busca</typeparam>
        [Obsolete("Utilizar Query<Entity>().Fetch(expression) e FetchMany(expression) através de métodos de extensão disponíveis em 'Foundation.Persistence.NHibernate'.")]
        IFetchStrategy<T> FetchStrategy<T>();
    }
}
