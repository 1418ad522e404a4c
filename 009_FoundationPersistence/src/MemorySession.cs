using System;
using System.Collections;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Linq;
using Foundation.Core;
using Foundation.Core.Execution;
using Foundation.Core.Inject;
using Foundation.Core.Utilities;

namespace Foundation.Persistence
{
    /// <summary>
    ///     Uma sessão
    /// </summary>
    public class MemorySession : IManipulationSession, IExtension<ExtensibleContext>
    {
        /// <summary>
        /// The injector is built from the modules given to the constructor and is used only to
        /// resolve new entities.
        /// </summary>
        private IInjector _injector;
        /// <summary>
        ///		Dicionario de entidades e valores.
        /// </summary>
        protected IDictionary<Type, IEnumerable> Storage { get; private set; }

        /// <summary>
        ///		Sempre retorna nulo na <see cref="MemorySession"/>.
        /// </summary>
        public object NativeSession
        {
            get { return null; }
        }

        /// <summary>
        ///		Evento de manipulação de repositorio.
        /// </summary>
        public IRepositoryManipulateEvent ManipulatingEvent { get; set; }

        /// <summary>
        /// Inicializa nova instancia de <seealso cref="MemorySession"/>.
        /// </summary>
        /// <param name="modules">Modulos de inversão de controle.</param>
        public MemorySession(params IModule[] modules)
        {
            // The storage maps each entity type to a List of that type; writers cast it back with
            // the same generic argument.
            Storage = new ConcurrentDictionary<Type, IEnumerable>();
            _injector = InjectFactory.CreateInjector(modules);
        }

        /// <summary>
        ///     Retorna uma nova entidade.
        /// </summary>
        /// <typeparam name="TEntity">Tipo da entidade.</typeparam>
        /// <returns>Nova entidade.</returns>
        public TEntity CreateEntity<TEntity>()
        {
			// The entity is resolved from the injector and is not added to storage until Save or
			// SaveOrUpdate is called.
			return _injector.Resolve<TEntity>();
        }

        /// <summary>
        ///     Retorna IQueryable para uma entidade.
        /// </summary>
        /// <typeparam name="TEntity">Tipo da entidade.</typeparam>
        /// <returns>IQueryable para o tipo de entidade.</returns>
        public IQueryable<TEntity> CreateQuery<TEntity>()
        {
            // Querying a type that was never saved first creates an empty list for it, so the
            // query returns no rows rather than throwing.
            CheckGenericCollection<TEntity>();
            // The queryable wraps the live list, so later saves and removes show up in it when it
            // is enumerated again.
            return ((IEnumerable<TEntity>)Storage[typeof(TEntity)]).AsQueryable();
        }

        /// <summary>
        /// Cria um Query para manipulação. Isso não retorna uma instância NHibernate.IQueryOver. Para isso utilize o <see cref="RepositoryExtensions" />.
        /// </summary>
        /// <typeparam name="TEntity">Type of entity</typeparam>
        /// <returns>IQueryable for the entity type</returns>
        public IQueryable<TEntity> CreateManipulationQuery<TEntity>()
        {
            return CreateQuery<TEntity>();
        }

        private void CheckGenericCollection<TEntity>()
        {
            // The add goes through the concurrent dictionary, so when two threads add the same
            // type at once only the first list is kept.
            if (!Storage.ContainsKey(typeof (TEntity)))
                ((ConcurrentDictionary<Type, IEnumerable>)Storage).TryAdd(typeof (TEntity), new List<TEntity>());
        }

        /// <summary>
        ///     Cria a estratégia de fetch. Isso não retorna uma instância NHibernate.IFetchRequest. Para isso utilize o <see cref="RepositoryExtensions" />.
        /// </summary>
        /// <typeparam name="TEntity">Tipo de entidade.</typeparam>
        /// <returns>Uma instância de IFetchStrategy.</returns>
        /// <exception cref="FetchingException">Apenas a implementação para ORM's suportam Fetch estratégicos.</exception>
        public IFetchStrategy<TEntity> MakeFetchStrategy<TEntity>()
        {
            // Fetch strategies are always refused here; code that calls FetchStrategy on an
            // in-memory repository will throw.
            throw new FetchingException(typeof (TEntity), "Estratégias de fetch não são suportadas pela MemorySession.");
        }

        /// <summary>
        ///     Recomenda um tamanho de batch à session. 
        ///		Usado em implementações de ORM.
        /// </summary>
        /// <param name="batchSize">Tamanho de lote.</param>
        public void SetBatchSize(int batchSize)
        {
        }

        /// <summary>
        ///     Salva uma entidade no repositorio.
        /// </summary>
        /// <typeparam name="TEntity">Tipo da entidade.</typeparam>
        /// <param name="entity">Entidade à ser salva.</param>
        public void Save<TEntity>(TEntity entity)
        {
            Contract.Requires<ArgumentNullException>(entity != null);

            // Save and SaveOrUpdate behave the same way: an entity already in the list, by Equals,
            // is not added a second time.
            CheckGenericCollection<TEntity>();
            var list = Storage[typeof (TEntity)] as IList<TEntity>;
            if (!list.Contains(entity))
                list.Add(entity);
        }

        /// <summary>
        /// Save or Update da entidade informada.
        /// </summary>
        /// <typeparam name="T">Tipo da entidade.</typeparam>
        /// <param name="entity">Entidade alvo.</param>
        public void SaveOrUpdate<T>(T entity)
        {
            Contract.Requires<ArgumentNullException>(entity != null);

            CheckGenericCollection<T>();
            var list = Storage[typeof (T)] as IList<T>;
            if (!list.Contains(entity))
                list.Add(entity);
        }

        /// <summary>
        ///     Atualiza uma entidade.
        /// </summary>
        /// <typeparam name="TEntity">Tipo da entidade.</typeparam>
        /// <param name="entity">Entidade à ser atualizada.</param>
        public void Update<TEntity>(TEntity entity)
        {
        }

        /// <summary>
        /// Remove a entidade do cache da sessão.
        /// </summary>
        /// <typeparam name="T">Tipo da entidade.</typeparam>
        /// <param name="entity">Entidade alvo.</param>
        public void Evict<T>(T entity)
        {
        }

        /// <summary>
        /// Remove uma entidade do repositorio.
        /// </summary>
        /// <typeparam name="TEntity">Tipo da entidade.</typeparam>
        /// <param name="entity">Entidade á ser removida.</param>
        public void Remove<TEntity>(TEntity entity)
        {
            Contract.Requires<ArgumentNullException>(entity != null);

            // Removing an entity that is absent, or of a type never stored, does nothing.
            CheckGenericCollection<TEntity>();
            var list = Storage[typeof (TEntity)] as IList<TEntity>;
            list.Remove(entity);
        }

		/// <summary>
		/// Attaches the specified extension.
		/// </summary>
		/// <param name="extension">The extension.</param>
		public void Attach(ExtensibleContext extension)
		{
			// The session registers itself in the context under its own type; Detach clears that
			// slot.
			extension.Set(this);
		}

		/// <summary>
		/// Detaches the specified extension.
		/// </summary>
		/// <param name="extension">The extension.</param>
		public void Detach(ExtensibleContext extension)
		{
			extension.Set<MemorySession>(null);
		}

		/// <summary>
		/// Realiza a liberação dos recursos não gerenciados e, opcionalmente, dos gerenciados.
		/// </summary>
		public void Dispose()
		{
		}

	}
}
