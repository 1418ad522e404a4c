/*
 * Pairs one audited entity state with its revision; User is copied from revision.User at
 * construction, so a null revision throws.
 */
using Foundation.Core.Security;

namespace Foundation.Persistence.NHibernate.Versioning
{
    public class AuditEntity<T> : IAuditEntity<T>
    {
        public T Entity { get; private set; }

        public RevisionEntity Revision { get; private set; }

        public ISystemUser User { get; private set; }

        public AuditEntity(T entity, RevisionEntity revision)
        {
            Entity = entity;
            Revision = revision;

            User = revision.User;
        }        
    }
}
