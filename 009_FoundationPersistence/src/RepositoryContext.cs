using Foundation.Core.Execution;

namespace Foundation.Persistence
{
	/// <summary>
	/// Variaveis de apoio da camada de repositorio.
	/// </summary>
    public static class RepositoryContext
    {
	    private static RepositoryFactory Manager
	    {
            // Each call reads the factory from the current operation context, which the repository
            // bootstrap fills in.
            get { return OperationContext.Current.Get<RepositoryFactory>(); }
	    }

        /// <summary>
        /// Obtém os schemas disponíveis no contexto da aplicação.
        /// </summary>
        /// <returns></returns>
        public static System.Collections.Generic.IEnumerable<PersistenceSchema> GetPersistenceSchemas()
        {
            return Manager.GetPersistenceSchemas();
        }

		/// <summary>
		/// Retorna um repositorio a partir da seção informada.
		/// </summary>
		/// <param name="session">Seção de manipulação de entidades.</param>
		/// <returns>Repositorio.</returns>
	    public static IRepository GetRepository(ISession session)
		{
            return Manager.GetRepository(session);
		}

		/// <summary>
		/// Retorna um repositorio que não persiste em base.
		/// </summary>
		/// <returns>Repositorio de memória.</returns>
	    public static IRepository GetInMemoryRepository()
		{
            // This needs a MemoryPersistenceSchema to be configured; without one, First throws.
            return Manager.GetInMemoryRepository();
		}
    }
}
