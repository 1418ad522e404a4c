/*
 * Wraps an NHibernate transaction, forwarding the state queries, Begin, Commit, Rollback and
 * Dispose. OnChange is raised after each commit or rollback that returns normally. Handlers are
 * added and removed without locks through compare-and-swap on the delegate field, and
 * RaiseOnChange reads that field atomically before invoking it.
 */
using System;
using System.Threading;

using NHibernate;

using Foundation.Core.Utilities;


namespace Foundation.Persistence.NHibernate
{
    internal class NHibernateTransactionWrapper : ITransaction
    {
        #region Fields

        private readonly global::NHibernate.ITransaction _innerTransaction;
        private TransactionChangedEventHandler _onChange;

        #endregion

        #region Constructors

        public NHibernateTransactionWrapper(global::NHibernate.ITransaction innerTransaction)
        {
            Contract.Requires<ArgumentNullException>(innerTransaction != null);

            _innerTransaction = innerTransaction;
        }
        
        #endregion

        #region ITransaction Members

        #region Event Methods

        public event TransactionChangedEventHandler OnChange
        {
            add
            {
                // Lock-free implementation.
                TransactionChangedEventHandler original;
                // Retry loop: the combined delegate is stored only if the field still holds the
                // value just read. If another thread changed it in between, the loop rereads and
                // combines again, so concurrent adds are not lost.
                do
                {
                    original = _onChange;
                    TransactionChangedEventHandler replacement = (TransactionChangedEventHandler)Delegate.Combine(original, value);
                    if (Interlocked.CompareExchange(ref _onChange, replacement, original) == original) break;
                }
                while (true);
            }
            remove
            {
                // Lock-free implementation.
                TransactionChangedEventHandler original;
                // The same loop handles removal. Removing a handler that is not subscribed leaves
                // the delegate as it was.
                do
                {
                    original = _onChange;
                    TransactionChangedEventHandler replacement = (TransactionChangedEventHandler)Delegate.Remove(original, value);
                    if (Interlocked.CompareExchange(ref _onChange, replacement, original) == original) break;
                }
                while (true);
            }
        }

        private void RaiseOnChange()
        {
            TransactionChangedEventHandler l;
            // CompareExchange with null and null leaves the field unchanged and returns its
            // current value, giving an atomic read. The local copy is invoked, so a concurrent
            // remove cannot null it between the check and the call.
            if ((l = Interlocked.CompareExchange(ref _onChange, null, null)) != null)
            {
                l(this);
            }
        }

        #endregion

        #region Transaction Methods

        public bool IsActive
        {
            get { return _innerTransaction.IsActive; }
        }

        public bool WasCommitted
        {
            get { return _innerTransaction.WasCommitted; }
        }

        public bool WasRolledBack
        {
            get { return _innerTransaction.WasRolledBack; }
        }

        /// <summary>
        /// Begin does not raise OnChange; only Commit and Rollback do.
        /// </summary>
        public void Begin()
        {
            _innerTransaction.Begin();
        }

        public void Commit()
        {
            _innerTransaction.Commit();
            // Handlers run only after the inner commit returns. If Commit throws, no handler runs,
            // and the same holds for Rollback below.
            RaiseOnChange();
        }

        public void Rollback()
        {
            _innerTransaction.Rollback();
            RaiseOnChange();
        }

        #endregion 
        #endregion

        public void Dispose()
        {
            _innerTransaction.Dispose();
        }
        
    }
}
