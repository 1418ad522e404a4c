/*
 * Adapts an NHibernate session to the persistence layer's transactional session. Queries, save,
 * update, delete and evict pass straight to the native session once default values are rejected.
 * Transactions are opened through the native session and wrapped. CreateEntity builds entities
 * through an injector created from the given modules. The wrapper keeps one current transaction
 * and reuses it while that transaction is active.
 */
using System;
using System.Linq;
using Foundation.Core;
using Foundation.Core.Utilities;
using NHibernate;
using System.Data;

using Foundation.Metadata;
using Foundation.Core.Inject;

using Foundation.Persistence.NHibernate.Fetching;


namespace Foundation.Persistence.NHibernate
{
    internal class NHibernateSession : ITransactionalSession
    {
        #region Fields

        private readonly IInjector _injector;

        #endregion

        #region Constructors

        public NHibernateSession(global::NHibernate.ISession nativeSession, params IModule[] modules)
        {
            // Inicializa as propriedades expostas.
            this.NativeSession = nativeSession;

            // The injector is built once per session from the modules passed in, even when that
            // list is empty.
            _injector = InjectFactory.CreateInjector(modules);
        }
        
        #endregion

        #region IManipulationSession Members

        public IQueryable<TEntity> CreateQuery<TEntity>()
        {
            return
                this.NativeSession.Query<TEntity>();
        }

        public ITransaction CurrentTransaction { get; set; }

        public global::NHibernate.ISession NativeSession { get; private set; }

        public IRepositoryManipulateEvent ManipulatingEvent { get; set; }

        [Obsolete("Utilizar Query<Entity>().Fetch(expression) e FetchMany(expression) através de métodos de extensão disponíveis em 'Foundation.Persistence.NHibernate'.")]
        public IFetchStrategy<TEntity> MakeFetchStrategy<TEntity>()
        {
            return new FetchStrategy<TEntity>();
        }

        public void SetBatchSize(int batchSize)
        {
            // A zero or negative batch size raises ArgumentException before the native call is
            // made.
            Contract.Requires<ArgumentException>(batchSize > 0);

            try
            {
                this.NativeSession.SetBatchSize(batchSize);
            }
            catch (NotSupportedException)
            {
                // A propriedade 'BatchSize' não é suportada pelo driver de conexão.
            }
        }

        #endregion

        #region ISession Members

        #region Manipulation

        public void Save<T>(T entity)
        {
            // Comparing with default(T) rejects null references and, for value types, the zero
            // value; for example, an int entity of 0 is rejected. The same check guards each
            // manipulation method below.
            Contract.Requires<ArgumentNullException>(!Equals(entity, default(T)));

            this.NativeSession.Save(entity);
        }

        public void Update<T>(T entity)
        {
            Contract.Requires<ArgumentNullException>(!Equals(entity, default(T)));

            this.NativeSession.Update(entity);
        }

        public void SaveOrUpdate<T>(T entity)
        {
            Contract.Requires<ArgumentNullException>(!Equals(entity, default(T)));

            this.NativeSession.SaveOrUpdate(entity);
        }

        public void Remove<T>(T entity)
        {
            Contract.Requires<ArgumentNullException>(!Equals(entity, default(T)));

            this.NativeSession.Delete(entity);
        }

        public void Evict<T>(T entity)
        {
            Contract.Requires<ArgumentNullException>(!Equals(entity, default(T)));

            this.NativeSession.Evict(entity);
        }

        #endregion

        #region Transaction

        public ITransaction BeginTransaction()
        {
            // Defaults to read committed isolation.
            return this.BeginTransaction(IsolationLevel.ReadCommitted);
        }

        public ITransaction BeginTransaction(IsolationLevel isolationLevel)
        {
            // Caso não exista uma transação corrente, inicia uma nova transação.
            if (this.CurrentTransaction == null || !this.CurrentTransaction.IsActive)
            {
                var transaction = this.NativeSession.BeginTransaction(isolationLevel);
                this.CurrentTransaction = new NHibernateTransactionWrapper(transaction);
            }
            else
            {
                this.CurrentTransaction.Begin();
            }

            return this.CurrentTransaction;
        }

        #endregion

        #region IDisposable Members

        public void Dispose()
        {
            this.NativeSession.Dispose();
        }

        #endregion

        #endregion

        public T CreateEntity<T>()
        {
            // Tipo de trabalho.
            Type workingType = typeof(T);

            // An interface that is a bounded context is replaced by the entity type that declares
            // it in the metadata. First throws if no entity declares it.
            if (workingType.IsInterface && typeof(IBoundedContext).IsAssignableFrom(workingType))
            {
                workingType = MetadataContext.Entities.First(x => x.BoundedContexts.Contains(workingType)).EntityType;
            }

            // The concrete type is resolved through the injector built in the constructor, and the
            // result is cast back to T.
            return (T)_injector.Resolve(workingType);
        }
    }
}
