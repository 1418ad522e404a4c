using System;
using System.Collections.Generic;
using System.Linq;
using Foundation.Core;
using Foundation.Core.Execution;

namespace Foundation.Persistence
{
	/// <summary>
	/// Representa a fabrica de repositorios.
	/// </summary>
	public class RepositoryFactory : IExtension<ExtensibleContext>, IDisposable
	{
		private readonly IEnumerable<PersistenceSchema> _schemas;
		private bool _disposed;

        /// <summary>
        /// Inicia nova instancia de <see cref="RepositoryFactory"/>.
        /// </summary>
        /// <param name="schemas">Colection of <see cref="PersistenceSchema"/>.</param>
        public RepositoryFactory(IEnumerable<PersistenceSchema> schemas)
		{
			// The sequence is kept as given, not copied, so schemas added later to the
			// configuration are seen here.
			_schemas = schemas;
            Foundation.Core.Utilities.Contract.Requires<ArgumentNullException>(schemas != null);
		}

		/// <summary>
		///     Create a new instance of repository.
		/// </summary>
		/// <param name="session">Interface for manipulate the sessions.</param>
		/// <returns>Instance of <see cref="IRepository" />.</returns>
		public virtual IRepository GetRepository(ISession session)
        {
            // A session that is not an IManipulationSession becomes null here and makes the
            // Repository constructor fail.
            return new Repository(session as IManipulationSession);
        }

		/// <summary>
		/// Cria um repositorio com acesso em memória.
		/// </summary>
		/// <returns>Repositorio configurado para acesso em memória.</returns>
		public virtual IRepository GetInMemoryRepository()
		{
			// Only the first in-memory schema is used, and its one shared session backs every
			// repository returned.
			var mps = _schemas.OfType<MemoryPersistenceSchema>().First();
			return new Repository(mps.CreateSession() as IManipulationSession);
		}

        /// <summary>
        ///     Obtém os schemas de persistência atuais.
        /// </summary>
        /// <returns>Lista de schemas de persistência.</returns>
        public virtual IEnumerable<PersistenceSchema> GetPersistenceSchemas()
		{
			// ToList para não compartilhar a lista original.
			return new List<PersistenceSchema>(_schemas);
		}

		#region IExtension<ExtensibleContext> Members

		/// <summary>
		/// Anexa a fábrica ao contexto informado.
		/// </summary>
		public void Attach(ExtensibleContext extension)
		{
			extension.Set(this);
		}

		/// <summary>
		/// Remove a fábrica do contexto informado.
		/// </summary>
		public void Detach(ExtensibleContext extension)
		{
			extension.Set<RepositoryFactory>(null);
		}

		#endregion

		#region IDisposable Members

		/// <summary>
		/// Realiza a liberação dos recursos não gerenciados e, opcionalmente, dos gerenciados.
		/// </summary>
		public void Dispose()
		{
			Dispose(true);
			GC.SuppressFinalize(this);
		}

		/// <summary>
		/// Releases unmanaged and - optionally - managed resources for the <see cref="RepositoryFactory"/>.
		/// </summary>
		/// <param name="disposing">
		/// True to release both managed and unmanaged resources; false to release only unmanaged resources.
		/// </param>
		protected virtual void Dispose(bool disposing)
		{
			if(_disposed)
			{
				return;
			}
			// No resources are held; this only records the disposed state.
			_disposed = true;
		}

		#endregion
	}
}
