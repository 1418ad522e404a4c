/*
 * Bootstrap module with Id "Audit" that depends on "BusinessPersistence" and installs an
 * AuditFactory as the IAuditFactory of the application context, of the current operation context
 * and, through InitializingEvent, of every operation context initialized afterwards.
 */
using System.Collections.Generic;
using Foundation.Bootstrap;
using Foundation.Core;
using Foundation.Core.Execution;
using Foundation.Core.Utilities;

namespace Foundation.Persistence.NHibernate.Versioning
{
    public class AuditBootstrap : IBootstrapModule
    {
        public string Id { get { return "Audit"; } }

        public string[] DependencyModules { get { return new[] { "BusinessPersistence" }; } }

        public void Start(IEnumerable<ITypeSource> typeSources, params object[] parameters)
        {
            var auditFactory = new AuditFactory();
            auditFactory.Attach(ApplicationContext.Current);
            auditFactory.Attach(OperationContext.Current);

            // Each context initialized later gets its own new factory instead of sharing this one.
            OperationContext.InitializingEvent.Add(AttachToOperationContext);
        }
        
        private void AttachToOperationContext(ExtensibleContext context)
        {
            var auditFactory = new AuditFactory();
            auditFactory.Attach(context);
        }        
    }
}
