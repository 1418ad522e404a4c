using System;
using System.Data;
using Foundation.Core.Utilities;

namespace Foundation.Persistence
{
	/// <summary>
	/// UnitOfWork aplica o padrão de projeto Unit Of Work. UnitOfWork é o centro de diversos conceitos no OO para tratar da persistência dos objetos na base de dados.
	/// </summary>
	public class UnitOfWork : IUnitOfWork
	{
		private readonly ITransactionalSession _session;
		private readonly ITransaction _transaction;

		/// <summary>
		/// Inicializa uma nova instância da classe <seealso cref="UnitOfWork"/>.
		/// </summary>
		/// <param name="schema">Schema de persistência.</param>
		public UnitOfWork(PersistenceSchema schema)
		{
			// The schema's session must support transactions; a session that does not fails this
			// cast.
			_session = (ITransactionalSession)schema.CreateSession();
			// Each unit of work opens its transaction at once with read-committed isolation.
			_transaction = _session.BeginTransaction(IsolationLevel.ReadCommitted);
		}

		#region IUnitOfWork Members

		/// <summary>
		/// Cria uma instância da camada de repositório.
		/// </summary>
		/// <returns>Instância do repositorio..</returns>
		public IRepository CreateRepository()
		{
			return RepositoryContext.GetRepository(_session);
		}

		/// <summary>
		/// Efetiva as alterações realizadas pela instância atual.
		/// </summary>
		public void Commit()
		{
			// Committing an inactive transaction, for example a second time, throws.
			if (!_transaction.IsActive)
			{
				throw new InvalidOperationException("Transaction is not active.");
			}
			_transaction.Commit();
		}

		/// <summary>
		/// Descarta as alterações realizadas pela instância atual.
		/// </summary>
		public void Rollback()
		{
			// Rollback on an inactive transaction is a no-op.
			if (_transaction.IsActive)
			{
				_transaction.Rollback();
			}
		}

		#endregion

		#region IDisposable Members

		/// <summary>
		/// Realiza a liberação dos recursos não gerenciados e, opcionalmente, dos gerenciados.
		/// </summary>
		public void Dispose()
		{
			// The session is disposed before the transaction; the transaction is disposed only if
			// it is still active.
			_session.Dispose();

			if (_transaction.IsActive)
			{
				_transaction.Dispose();
			}
		}

		#endregion
	}
}
