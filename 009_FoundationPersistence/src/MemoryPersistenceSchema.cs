using System;

namespace Foundation.Persistence
{
    /// <summary>
    /// Persistence schema para o repositorio em memória.
    /// </summary>
    public class MemoryPersistenceSchema : TypeListPersistenceSchema, IDisposable
    {
        private ISession _session;
        private bool _disposed;
        private readonly object _syncRoot = new object();

        /// <summary>
        /// Inicializa nova instancia de <seealso cref="MemoryPersistenceSchema"/>.
        /// </summary>
        public MemoryPersistenceSchema()
        {
            // The schema marks itself as the in-memory mapping kind so it can be told apart from
            // other schemas.
            MappingKind = "MemoryPersistence";
        }

        /// <summary>
        ///     Cria uma session em memória.
        /// </summary>
        public override ISession CreateSession()
        {
            // Double-checked locking: every call returns the one shared MemorySession, so all
            // in-memory repositories see the same storage.
            if (_session == null)
            {
                lock (_syncRoot)
                {
                    if (_session == null)
                    {
                        _session = new MemorySession();
                        // The creation hook runs only once, for the first and only session this
                        // schema makes.
                        OnSessionCreating(_session);
                    }
                }
            }
            return _session;
        }

        /// <summary>
        ///     Realiza a liberação dos recursos não gerenciados e, opcionalmente, dos gerenciados.
        /// </summary>
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        ///     Releases unmanaged and - optionally - managed resources for the <see cref="MemoryPersistenceSchema" />.
        /// </summary>
        /// <param name="disposing">
        ///     True to release both managed and unmanaged resources; false to release only unmanaged resources.
        /// </param>
        protected virtual void Dispose(bool disposing)
        {
            // A second Dispose is a no-op.
            if (_disposed)
            {
                return;
            }
            if (disposing && _session != null)
            {
                _session.Dispose();
            }
            // The session reference is cleared even when disposing is false, so a later
            // CreateSession would build a fresh, empty session.
            _session = null;
            _disposed = true;
        }
    }
}
