/*
 * Gives static access to revision queries through the IAuditFactory of the operation context that
 * is current at first use.
 */
using Foundation.Core.Execution;

namespace Foundation.Persistence.NHibernate.Versioning
{
    public static class AuditContext
    {
        private static IAuditFactory _auditFactory;
        private static IAuditFactory AuditFactory
        {
            get
            {
                // Cached in a static field, so later calls keep this factory even when they run in
                // other operation contexts.
                return _auditFactory ?? (_auditFactory = OperationContext.Current.Get<IAuditFactory>());
            }
        }
        
        public static IAuditQuery<T> QueryRevisions<T>()
        {
            return AuditFactory.QueryRevisions<T>();
        }
    }
}
