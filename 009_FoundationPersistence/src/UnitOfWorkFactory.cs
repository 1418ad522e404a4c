using System.Linq;
using Foundation.Core;
using Foundation.Core.Execution;

namespace Foundation.Persistence
{
    /// <summary>
    /// Role of the abstract Factory is to keep the management code, but to delegate instantiation behavior to a new class.
    /// </summary>
    public class UnitOfWorkFactory : IExtension<ExtensibleContext>
    {
        /// <summary>
        ///     Cria uma nova instância de Unit of Work.
        /// </summary>
        /// <returns>Nova instância de Unit of Work.</returns>
        public virtual IUnitOfWork CreateNew()
        {
            // First throws when no default transactional schema exists; the startup check requires
            // exactly one.
            var schema = ApplicationContext.Current.Get<RepositoryConfiguration>().Schemas.First(x => x.DefaultTransactional);
            return new UnitOfWork(schema);
        }

        /// <summary>
        ///     Cria uma nova instância de Unit of Work a partir de um <see cref="PersistenceSchema" />
        /// </summary>
        /// <returns>Nova instância de Unit of Work.</returns>
        public virtual IUnitOfWork CreateNew(string persistenceSchemaName)
        {
            // Name matching here is ordinal and case-sensitive, while AddSchema rejects duplicates
            // without regard to case.
            var schema = ApplicationContext.Current.Get<RepositoryConfiguration>().Schemas.First(x => x.Name == persistenceSchemaName);
            return new UnitOfWork(schema);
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
			extension.Set<UnitOfWorkFactory>(null);
		}

		#endregion
	}
}
