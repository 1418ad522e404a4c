using System;

// ReSharper disable once CheckNamespace
namespace Foundation.Persistence
{
    /// <summary>
    /// Define o padrão de transação
    /// </summary>
    public interface ITransaction : IDisposable
    {
        bool IsActive { get; }

        bool WasCommitted { get; }

        bool WasRolledBack { get; }

        /// <summary>
        /// Raised after state changes so that owners can react, such as a parent wrapper rolling
        /// back.
        /// </summary>
        event TransactionChangedEventHandler OnChange;

        void Begin();

        void Commit();

        void Rollback();
    }
}
