/*
 * Runs a transaction with a chosen session batch size. It wraps an existing transaction and a
 * session. The constructor sets the batch size on the session, and every transaction member and
 * the OnChange event forward to the wrapped transaction. Dispose sets the session's batch size
 * back to 1 and then disposes the wrapped transaction. Callers create the wrapper, call Begin,
 * then call Commit or Rollback, and dispose it last.
 */
namespace Foundation.Persistence
{
    using System;
    using Core.Utilities;

    public class BatchTransaction : ITransaction
    {
        private readonly ISession _session;
        private ITransaction _defaultTransaction;

        private bool _disposed;

        //// ------------------------------------------------------------------------------------------------------------------------

        public BatchTransaction(int batchSize, ISession session, ITransaction defaultTransaction)
        {
            Contract.Requires<ArgumentNullException>(defaultTransaction != null);
            Contract.Requires<ArgumentNullException>(session != null);

            _session = session;
            _defaultTransaction = defaultTransaction;
            // The batch size is set here, before Begin can be called, so it is already in effect
            // on the session for the whole transaction.
            session.SetBatchSize(batchSize);
        }

        //// ------------------------------------------------------------------------------------------------------------------------

        public bool IsActive
        {
            get { return _defaultTransaction.IsActive; }
        }

        public bool WasCommitted
        {
            get { return _defaultTransaction.WasCommitted; }
        }

        public bool WasRolledBack
        {
            get { return _defaultTransaction.WasRolledBack; }
        }

        public event TransactionChangedEventHandler OnChange
        {
            add { _defaultTransaction.OnChange += value; }
            remove { _defaultTransaction.OnChange -= value; }
        }

        //// ------------------------------------------------------------------------------------------------------------------------

        public void Begin()
        {
            _defaultTransaction.Begin();
        }

        public void Commit()
        {
            _defaultTransaction.Commit();
        }

        public void Rollback()
        {
            _defaultTransaction.Rollback();
        }

        /// <summary>
        /// The finalizer never touches the session, which another transaction may be using by
        /// then, nor the wrapped transaction, which may already be collected.
        /// </summary>
        ~BatchTransaction()
        {
            Dispose(false);
        }

        public void Dispose()
        {
            // This reset runs on every call to Dispose, even a repeated one, because it comes
            // before the disposed check. It is the only place the batch size is restored, so an
            // instance left to the finalizer leaves the session at batchSize.
            _session.SetBatchSize(1);

            Dispose(true);

            GC.SuppressFinalize(this);
        }

        protected virtual void Dispose(bool disposing)
        {
            if (_disposed)
            {
                return;
            }

            if (disposing)
            {
                _defaultTransaction.Dispose();
            }

            // Cleared on both paths, so after disposal IsActive, Commit and the other forwarding
            // members throw NullReferenceException.
            _defaultTransaction = null;
            _disposed = true;
        }
    }
}
