using System;
using System.Linq;
using Foundation.Core;
using Foundation.Core.Utilities;

namespace Foundation.Persistence
{
	/// <summary>
	///     Uma instância de implementação do padrão de projeto Repository.
	/// </summary>
	public class Repository : IRepository
	{
		/// <summary>
		/// This is the only session used for all entity work done by this repository.
		/// </summary>
		private readonly IManipulationSession _session;
		private event ManipulateOperationHandler ManipulatingOperation;

		/// <summary>
		///     Cria uma instância de IRepository para consulta.
		/// </summary>
		/// <param name="session">Uma session para usar no repositorio.</param>
		public Repository(IManipulationSession session)
		{
			Contract.Requires<ArgumentNullException>(session != null);

			_session = session;
			// Listeners are wired once at construction; if the session's event is set later, this
			// repository never reports to it.
			if (_session.ManipulatingEvent != null)
				ManipulatingOperation += _session.ManipulatingEvent.OnManipulate<EntityBase>;
		}

		/// <summary>
		///     Cria uma nova entidade (será persistida quando o UnitOfWork commitar).
		/// </summary>
		/// <typeparam name="T">Tipo da entidade.</typeparam>
		/// <returns>Nova entidade.</returns>
		public T Create<T>()
		{
			return _session.CreateEntity<T>();
		}

		/// <summary>
		///     O IRepository atual, como uma interface LINQ IQueryable usado para consulta na LINQ.
		/// </summary>
		public IQueryable<T> Query<T>()
		{
			return _session.CreateQuery<T>();
		}

		/// <summary>
		///     Salva uma entidade no repositorio.
		/// </summary>
		/// <typeparam name="T">Tipo da entidade.</typeparam>
		/// <param name="entity">Entidade á ser salva.</param>
		public void Save<T>(T entity)
		{
			// Listeners are told of the operation before the session acts, so a listener that
			// throws stops the save.
			OnManipulate<T>(OperationType.Save, entity);
			_session.Save(entity);
		}

		/// <summary>
		///     Atualiza uma entidade no repositorio.
		/// </summary>
		/// <typeparam name="T">Tipo da entidade.</typeparam>
		/// <param name="entity">Entidade á ser atualizada.</param>
		public void Update<T>(T entity)
		{
			OnManipulate<T>(OperationType.Update, entity);
			_session.Update(entity);
		}

		/// <summary>
		///     Remove uma entidade do repositorio.
		/// </summary>
		/// <typeparam name="T">Tipo da entidade.</typeparam>
		/// <param name="entity">Entidade á ser removida.</param>
		public void Remove<T>(T entity)
		{
			OnManipulate<T>(OperationType.Remove, entity);
			_session.Remove(entity);
		}

		/// <summary>
		/// Save or update the entity.
		/// </summary>
		/// <typeparam name="T">The type of object representing entity.</typeparam>
		/// <param name="entity">The entity to persist.</param>
		public void SaveorUpdate<T>(T entity)
		{
			OnManipulate<T>(OperationType.SaveOrUpdate, entity);
			_session.SaveOrUpdate(entity);
		}

		/// <summary>
		///     Remove a entidade do cache de entidade da repositorio atual.
		/// </summary>
		/// <typeparam name="T">Tipo da entidade.</typeparam>
		/// <param name="entity">Entidade alvo.</param>
		public void Evict<T>(T entity)
		{
			// Evict is not reported to listeners.
			_session.Evict(entity);
		}

		/// <summary>
		///     Cria uma estratégia de fetch para estratégia preguiçosa ou ansiosa de buscar entidades no DB.
		/// </summary>
		/// <typeparam name="T">Type of entity.</typeparam>
		/// <returns>Interface IFetchStrategy.</returns>
		/// <exception cref="FetchingException">Apenas a implementação para ORM's suportam Fetch estratégicos.</exception>
		[Obsolete("Utilizar Query<Entity>().Fetch(expression) e FetchMany(expression) através de métodos de extensão disponíveis em 'Foundation.Persistence.NHibernate'.")]
		public IFetchStrategy<T> FetchStrategy<T>()
		{
			return _session.MakeFetchStrategy<T>();
		}

		void OnManipulate<T>(OperationType operationType, T entity)
		{
			if (ManipulatingOperation != null)
			{
                try
                {
				    // DynamicInvoke wraps a listener's exception in TargetInvocationException; the
				    // inner one is rethrown so callers see the real error, though its original
				    // stack trace is lost.
				    ManipulatingOperation.DynamicInvoke(operationType, entity);
				}
		        catch (System.Reflection.TargetInvocationException ex)
		        {
                    throw ex.InnerException;
                }
			}
		}
	}
}
