// ReSharper disable once CheckNamespace
namespace Foundation.Persistence
{
    public interface IRepositoryManipulateEvent
    {
        /// <summary>
        /// Called with the kind of write and the entity it applies to.
        /// </summary>
        void OnManipulate<TEntity>(OperationType operation, TEntity entity);
    }
}
