/*
 * Extends a persistence session with entity creation and with the write operations save, update,
 * remove, save-or-update and evict. It also exposes a settable hook for manipulation events.
 */
using System;

// ReSharper disable once CheckNamespace
namespace Foundation.Persistence
{
    public interface IManipulationSession : ISession, IDisposable
    {
        TEntity CreateEntity<TEntity>();

        void Save<TEntity>(TEntity entity);

        void Update<TEntity>(TEntity entity);

        void Remove<TEntity>(TEntity entity);

        void SaveOrUpdate<TEntity>(TEntity entity);

        void Evict<TEntity>(TEntity entity);

        IRepositoryManipulateEvent ManipulatingEvent { get; set; }
    }
}
