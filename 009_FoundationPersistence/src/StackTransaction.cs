/*
 * Wraps a native transaction so that Begin can be called again while it is active. Each nested
 * Begin pushes a placeholder transaction onto a stack above the native one, and the state
 * properties, Commit and Rollback act on the top of that stack. Rolling back or disposing an
 * unfinished placeholder also rolls back the transaction beneath it. Begin, Commit and Rollback
 * each send a notification through the operation notifier.
 */
using System;
using System.Collections.Generic;
using Foundation.Core.Execution;
using Foundation.Core.Utilities;
using Foundation.Services;

namespace Foundation.Persistence
{
    public class StackTransaction : ITransaction
    {
        /// <summary>
        /// Receives a notification for each begin, commit and rollback.
        /// </summary>
        private readonly IOperationNotifier _operationNotifier;

        /// <summary>
        /// Resolves the notifier from ServiceContext when none is given.
        /// </summary>
        public StackTransaction(ITransaction nativeTransaction)
            : this(nativeTransaction, ServiceContext.GetService<IOperationNotifier>()) { }

        public StackTransaction(ITransaction nativeTransaction, IOperationNotifier operationNotifier)
        {
            Contract.Requires<ArgumentNullException>(nativeTransaction != null);
            Contract.Requires<ArgumentNullException>(operationNotifier != null);

            this._operationNotifier = operationNotifier;
            // The native transaction sits at the bottom of the stack for the object's whole life,
            // because Rollback and Dispose pop only while more than one entry remains.
            this._transactionStack.Push(nativeTransaction);
        }

        /// <summary>
        /// Reports the state of the top of the stack, so a nested placeholder's state hides the
        /// native one until the placeholder is popped.
        /// </summary>
        public bool IsActive
        {
            get { return this._transactionStack.Peek().IsActive; }
        }

        public bool WasCommitted
        {
            get { return this._transactionStack.Peek().WasCommitted; }
        }

        public bool WasRolledBack
        {
            get { return this._transactionStack.Peek().WasRolledBack; }
        }

        public event TransactionChangedEventHandler OnChange;

        public event PreCommitEventHandler PreCommit;

        /// <summary>
        /// The bottom entry is the native transaction, and every entry above it is a
        /// DummyTransaction pushed by a nested Begin.
        /// </summary>
        private readonly Stack<ITransaction> _transactionStack = new Stack<ITransaction>();

        public void Begin()
        {
            // Example: the first Begin finds the native transaction inactive and begins it
            // directly. A second Begin finds it active, so a placeholder is pushed and begun
            // instead, leaving the native one untouched.
            if (this._transactionStack.Peek().IsActive)
            {
                var dummyTransaction = new DummyTransaction();
                // Rolling back the placeholder calls Rollback on this object. By then the
                // placeholder has already been popped, so that call reaches the transaction
                // beneath it.
                dummyTransaction.OnChange += t => {
                    if (t.WasRolledBack)
                    {
                        this.Rollback();
                    }
                };
                this._transactionStack.Push(dummyTransaction);
            }

            this._transactionStack.Peek().Begin();
            this.NotifyOperation(RepositoryNotificationCatcher.MakeNotification(RepositoryNotificationCatcher.Operation.BeginTransaction));
        }

        private void NotifyOperation(ExtensibleContext.Notification notification)
        {
            _operationNotifier.Notify(notification);
        }

        /// <summary>
        /// Commits only the top entry and does not pop it. On a placeholder this just sets its
        /// flag, and the native transaction commits only when Commit runs with it on top.
        /// </summary>
        public void Commit()
        {
            this.CheckTransactionLifecycle();

            this._transactionStack.Peek().Commit();
            this.NotifyOperation(RepositoryNotificationCatcher.MakeNotification(RepositoryNotificationCatcher.Operation.CommitTransaction));

            this.RaiseOnChange();
        }

        public void Rollback()
        {
            this.CheckTransactionLifecycle();

            ITransaction transaction;

            // A placeholder is popped before it is rolled back, so the next entry is already on
            // top when the cascade calls Rollback again.
            if (this._transactionStack.Count > 1)
            {
                transaction = this._transactionStack.Pop();
            }
            else
            {
                transaction = this._transactionStack.Peek();
            }

            transaction.Rollback();
            this.NotifyOperation(RepositoryNotificationCatcher.MakeNotification(RepositoryNotificationCatcher.Operation.RollbackTransaction));

            this.RaiseOnChange();
        }

        /// <summary>
        /// Ends one nesting level: pops a placeholder if there is one, rolls back the ended entry
        /// if it was neither committed nor rolled back, then disposes it.
        /// </summary>
        public void Dispose()
        {
            ITransaction transaction;

            if (this._transactionStack.Count > 1)
            {
                transaction = this._transactionStack.Pop();
            }
            else
            {
                transaction = this._transactionStack.Peek();
            }

            if (!(transaction.WasCommitted || transaction.WasRolledBack))
            {
                transaction.Rollback();
            }

            transaction.Dispose();
        }

        private void RaiseOnChange()
        {
            var handler = this.OnChange;

            if (handler != null)
            {
                handler(this);
            }
        }

        /// <summary>
        /// Guards Commit and Rollback: the top entry must have been begun and not yet finished,
        /// otherwise InvalidOperationException is thrown.
        /// </summary>
        private void CheckTransactionLifecycle()
        {
            var transaction = this._transactionStack.Peek();

            if (transaction.WasCommitted || transaction.WasRolledBack)
            {
                throw new InvalidOperationException("Transação já finalizada.");
            }

            if (!transaction.IsActive)
            {
                throw new InvalidOperationException("Transação não iniciada");
            }
        }

        #region Dummy transaction

        /// <summary>
        /// Placeholder for a nested level that does nothing beyond setting its flags and raising
        /// OnChange on each change, and whose Dispose does nothing.
        /// </summary>
        class DummyTransaction : ITransaction
        {
            public bool IsActive { get; private set; }

            public bool WasCommitted { get; private set; }

            public bool WasRolledBack { get; private set; }

            public event TransactionChangedEventHandler OnChange;

            public event PreCommitEventHandler PreCommit;

            private void RaiseOnChange()
            {
                var handler = this.OnChange;

                if (handler != null)
                {
                    handler(this);
                }
            }

            public void Begin()
            {
                this.IsActive = true;
                this.RaiseOnChange();
            }

            public void Commit()
            {
                this.WasCommitted = true;
                this.RaiseOnChange();
            }

            public void Rollback()
            {
                this.WasRolledBack = true;
                this.RaiseOnChange();
            }

            public void Dispose()
            {

            }
        }

        #endregion
    }
}
