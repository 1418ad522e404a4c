/*
 * Creates revision queries and registers itself as the IAuditFactory of an ExtensibleContext.
 * QueryRevisions uses the first NHibernatePersistenceSchema in the RepositoryConfiguration and
 * throws unless that schema enables audit. For bounded-context types it calls itself by reflection
 * for the concrete type and wraps the result in a BoundedContextAuditQuery. For other types it
 * checks the entity's metadata and opens a new session for an AuditQuery.
 */
using System;
using System.Linq;
using System.Reflection;
using Foundation.Core;
using Foundation.Core.Execution;
using Foundation.Core.Utilities;
using Foundation.Metadata;

namespace Foundation.Persistence.NHibernate.Versioning
{
    public class AuditFactory : IAuditFactory, IExtension<ExtensibleContext>
    {
        public IAuditQuery<T> QueryRevisions<T>()
        {
            var schema = ApplicationContext.Current.Get<RepositoryConfiguration>().Schemas.OfType<NHibernatePersistenceSchema>().First();

            if (!schema.EnableAudit)
            {
                throw new InvalidOperationException("Audit is not enabled.");
            }

            var targetType = typeof(T);
            Type boundedContext;

            if (targetType.IsBoundedContext(out boundedContext))
            {
                // Example: for a bounded-context type B reporting concrete type C, this builds
                // BoundedContextAuditQuery<B, C> around QueryRevisions<C>(), which repeats the
                // schema check and then handles C itself.
                var auditQueryType = typeof(BoundedContextAuditQuery<,>).MakeGenericType(targetType, boundedContext);

                var queryRevisions = GetType().GetMethod("QueryRevisions");
                var closeGenericMethod = queryRevisions.MakeGenericMethod(boundedContext);
                var innerAuditQuery = closeGenericMethod.Invoke(this, null);

                var auditQuery = ReflectionUtility.CreateObject(auditQueryType, BindingFlags.Instance | BindingFlags.Public, innerAuditQuery);

                return (IAuditQuery<T>)auditQuery;
            }

            VerifyAuditEnabledForEntityType(targetType);

            // A new session is created on every call.
            var session = (NHibernateSession)schema.CreateSession();
            
            return new AuditQuery<T>(session.NativeSession);
        }
                
        public void Attach(ExtensibleContext extension)
        {
            extension.Set<IAuditFactory>(this);
        }

        public void Detach(ExtensibleContext extension)
        {
            extension.Set<IAuditFactory>(null);
        }

        private static void VerifyAuditEnabledForEntityType(Type type)
        {
            // First throws if no entity definition has exactly this type.
            var entityDefinition = MetadataContext.Entities.First(x => x.EntityType == type);
            var disableAudit = entityDefinition.PersistenceConventions.DisableAudit;

            if (disableAudit)
            {
                throw new InvalidOperationException(string.Format("Audit is not enabled for entity of type {0}.", type.Name));
            }
        }
    }
}
