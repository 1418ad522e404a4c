using Foundation.Core;

// ReSharper disable once CheckNamespace
namespace Foundation.Persistence
{
    /// <summary>
    /// Restricted to EntityBase, unlike the generic IRepositoryManipulateEvent.
    /// </summary>
    public delegate void ManipulateOperationHandler(OperationType operationType, EntityBase entity);
}
