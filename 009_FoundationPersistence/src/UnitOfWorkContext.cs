using Foundation.Core.Execution;

namespace Foundation.Persistence
{
	/// <summary>
	/// Variaveis de apoio da camada de gerência de conexão e transação.
	/// </summary>
	public static class UnitOfWorkContext
	{
		/// <summary>
		/// Exxecution context of <see cref="UnitOfWorkFactory"/>.
		/// </summary>
		private static UnitOfWorkFactory Manager
		{
			// The factory is read from the current operation context on each call.
			get { return OperationContext.Current.Get<UnitOfWorkFactory>(); }
		}

		/// <summary>
		/// Cria uma nova instância da classe UnitOfWork com o SessionFactory padrão configurado na aplicação baseado na configuração fluente.
		/// </summary>
		/// <returns>Instância da classe UnitOfWork.</returns>
		public static IUnitOfWork CreateNew()
		{
			return Manager.CreateNew();
		}

		/// <summary>
		/// Cria uma nova instância da classe UnitOfWork de acordo com o nome do schema informado.
		/// </summary>
		/// <param name="persistenceSchemaName">Nome do schema de persistência atual.</param>
		/// <returns>Instância encontrada de <see cref="IUnitOfWork"/>.</returns>
		public static IUnitOfWork CreateNew(string persistenceSchemaName)
		{
			return Manager.CreateNew(persistenceSchemaName);
		}
	}
}
