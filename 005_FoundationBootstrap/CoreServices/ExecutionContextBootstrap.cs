using System.Collections.Generic;
using Foundation.Bootstrap;
using Foundation.Core.Execution;

namespace Foundation.Core.Services
{
    /// <summary>
    /// Module "ExecutionContext": gives the platform a new application context and an operation context
    /// with no initializers, before any module that depends on it adds its factories.
    /// </summary>
    public class ExecutionContextBootstrap : IBootstrapModule
    {
        public string Id
        {
            get { return "ExecutionContext"; }
        }

        public string[] DependencyModules
        {
            get { return new string[0]; }
        }

        public void Start(IEnumerable<ITypeSource> typeSources, params object[] parameters)
        {
            ApplicationContext.Initialize();
            OperationContext.Initialize();
        }
    }
}
