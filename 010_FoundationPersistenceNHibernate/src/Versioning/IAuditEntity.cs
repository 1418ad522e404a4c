using Foundation.Core.Security;

namespace Foundation.Persistence.NHibernate.Versioning
{
    /// <summary>
    /// One historical version of an entity, with its revision data and the user stored on that
    /// revision.
    /// </summary>
    public interface IAuditEntity<T>
    {
        /// <summary>
        /// Entity Version
        /// </summary>
        T Entity { get; }

        /// <summary>
        /// Revision Info
        /// </summary>
        RevisionEntity Revision { get; }

        /// <summary>
        /// User associated with this version
        /// </summary>
        ISystemUser User { get; }
    }
}
