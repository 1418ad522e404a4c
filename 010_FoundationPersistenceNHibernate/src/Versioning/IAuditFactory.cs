using Foundation.Core;
using Foundation.Core.Execution;

namespace Foundation.Persistence.NHibernate.Versioning
{
    /// <summary>
    /// Query Factory for IEntityTrackable objects
    /// </summary>
    public interface IAuditFactory : IExtension<ExtensibleContext>
    {
        /// <summary>
        /// Create a <see cref="IAuditQuery{T}"/> for the specified Entity Type
        /// </summary>
        /// <returns>IAuditQuery</returns>
        IAuditQuery<T> QueryRevisions<T>();
    }
}
