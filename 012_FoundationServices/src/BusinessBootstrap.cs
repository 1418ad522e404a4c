/*
 * Finds every BusinessModule type in the given type sources and creates one instance of each. It
 * then stores a ServiceFactory built over those modules in the application context. It also hooks
 * operation-context initialization so that each new operation context gets its own ServiceFactory
 * built from the same module instances.
 */
using System.Linq;
using Foundation.Bootstrap;
using Foundation.Core.Execution;
using Foundation.Core.Inject;

namespace Foundation.Services
{
  public class BusinessBootstrap : IBootstrapModule
  {
    public string Id
    {
      get { return "BusinessService"; }
    }

    public string[] DependencyModules
    {
      get { return new[] {"ExecutionContext"}; }
    }

    public void Start(System.Collections.Generic.IEnumerable<ITypeSource> typeSources, params object[] parameters)
    {
      var businessModules = Platform.LoadTypesOf<BusinessModule>(typeSources)
          .Select(x => Platform.Create<BusinessModule>(x)).ToArray<IModule>();
      var serviceFactory = new ServiceFactory(businessModules);
      ApplicationContext.Current.Set(serviceFactory);

      OperationContext.InitializingEvent.Add(
        (context) =>
          {
            AttachToOperationContext(context, businessModules);
          });
    }

    private void AttachToOperationContext(ExtensibleContext context, IModule[] modules)
    {
      // A new factory, and so a new injector, is built for each context, but the module instances
      // are shared.
      var serviceFactory = new ServiceFactory(modules);
      serviceFactory.Attach(context);
    }
  }
}
