using System;
using System.Collections.Generic;

namespace Foundation.Core.Execution
{
    /// <summary>
    /// A bag of per-context services keyed by type: the generic argument of Set, not the runtime type of
    /// the value. A key never set makes Get throw; a key set to null (a detached extension) reads as null.
    /// </summary>
    public class ExtensibleContext
    {
        private readonly Dictionary<Type, object> _items = new Dictionary<Type, object>();

        public T Get<T>()
        {
            object value;
            lock (_items)
            {
                if (!_items.TryGetValue(typeof(T), out value))
                {
                    throw new InvalidOperationException(string.Format("O contexto não possui um item do tipo {0}.", typeof(T).FullName));
                }
            }
            return (T)value;
        }

        public void Set<T>(T value)
        {
            lock (_items)
            {
                _items[typeof(T)] = value;
            }
        }

        /// <summary>
        /// A notification raised during an operation (Kind "repository" for the repository's changes).
        /// </summary>
        public class Notification
        {
            public string Kind { get; set; }

            public string Name { get; set; }

            public string Data { get; set; }
        }

        /// <summary>
        /// Receives the notifications of an operation.
        /// </summary>
        public interface INotificationCatcher
        {
            void Capture(IEnumerable<Notification> notifications);
        }
    }
}
