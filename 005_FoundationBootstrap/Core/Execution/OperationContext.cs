using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;

namespace Foundation.Core.Execution
{
    /// <summary>
    /// The context of the current operation, one a thread. It is made on first read, and every
    /// InitializingEvent handler then runs on it, so each thread gets its own set of factories.
    /// </summary>
    public static class OperationContext
    {
        [ThreadStatic]
        private static ExtensibleContext _current;

        private static readonly InitializerCollection _initializingEvent = new InitializerCollection();

        public static ExtensibleContext Current
        {
            get
            {
                if (_current == null)
                {
                    var context = new ExtensibleContext();
                    // Set first, so a handler that reads Current gets this context instead of making another.
                    _current = context;
                    foreach (Action<ExtensibleContext> initializer in _initializingEvent.Snapshot())
                    {
                        initializer(context);
                    }
                }
                return _current;
            }
        }

        public static ICollection<Action<ExtensibleContext>> InitializingEvent
        {
            get { return _initializingEvent; }
        }

        /// <summary>
        /// Drops the current thread's context; the next read of Current builds it again with every handler.
        /// </summary>
        public static void Reset()
        {
            _current = null;
        }

        /// <summary>
        /// Forgets the handlers of an earlier start and the current context (the ExecutionContext bootstrap
        /// module does this when a platform starts).
        /// </summary>
        public static void Initialize()
        {
            _initializingEvent.Clear();
            Reset();
        }

        private sealed class InitializerCollection : Collection<Action<ExtensibleContext>>
        {
            private readonly object _sync = new object();

            public Action<ExtensibleContext>[] Snapshot()
            {
                lock (_sync)
                {
                    var items = new Action<ExtensibleContext>[Count];
                    CopyTo(items, 0);
                    return items;
                }
            }

            protected override void InsertItem(int index, Action<ExtensibleContext> item)
            {
                if (item == null)
                    throw new ArgumentNullException("item");

                lock (_sync)
                {
                    base.InsertItem(index, item);
                }
            }

            protected override void SetItem(int index, Action<ExtensibleContext> item)
            {
                lock (_sync)
                {
                    base.SetItem(index, item);
                }
            }

            protected override void RemoveItem(int index)
            {
                lock (_sync)
                {
                    base.RemoveItem(index);
                }
            }

            protected override void ClearItems()
            {
                lock (_sync)
                {
                    base.ClearItems();
                }
            }
        }
    }
}
