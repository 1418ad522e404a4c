using System;
using System.Data;

// ReSharper disable once CheckNamespace
namespace Foundation.Persistence
{
    /// <summary>
    /// Interface de implementação do padrão de sessão unitária.
    /// Permite encapsular a criação de transações e criação de queries e consultas.
    /// </summary>
    public interface ITransactionalSession : IManipulationSession, ISession, IDisposable
    {
        /// <summary>
        /// Propriedade que retorna a instância da transação atual.
        /// </summary>
        ITransaction CurrentTransaction { get; }

        /// <summary>
        /// Método de instanciação de uma transação.
        /// </summary>
        /// <returns>Uma nova instância de uma transação implementada pela interface `ITransaction`.</returns>
        ITransaction BeginTransaction();

        /// <summary>
        /// Método de instanciação de uma transação.
        /// </summary>
        /// <returns>Uma nova instância de uma transação implementada pela interface `ITransaction`.</returns>
        ITransaction BeginTransaction(IsolationLevel isolationLevel);
    }
}
