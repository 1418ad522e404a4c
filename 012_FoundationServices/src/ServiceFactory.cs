/*
 * Wraps an injector built from the given modules as a service locator that can be attached to an
 * ExtensibleContext. An InjectException from resolution is rethrown as an ArgumentException that
 * names the service, with the original exception kept as the inner exception.
 */
using System;
using Foundation.Core;
using Foundation.Core.Execution;
using Foundation.Core.Inject;

namespace Foundation.Services
{
  public class ServiceFactory : IExtension<ExtensibleContext>
  {
    private readonly IInjector _injector;

    public ServiceFactory(params IModule[] modules)
    {
      // The injector is created once here and reused by every GetService call.
      _injector = InjectFactory.CreateInjector(modules);
    }

    #region IExtension Members

    public void Attach(ExtensibleContext extension)
    {
      extension.Set(this);
    }

    public void Detach(ExtensibleContext extension)
    {
      // Clears the slot by storing null under the ServiceFactory type, without checking that the
      // stored factory is this one.
      extension.Set<ServiceFactory>(null);
    }

    #endregion

    public virtual TService GetService<TService>()
    {
      try
      {
        return _injector.Resolve<TService>();
      }
      catch (InjectException ex)
      {
        throw new ArgumentException(
          string.Format("O serviço \"{0}\" não pôde ser instanciado pois sua implementação não foi configurada.",
                        typeof (TService).Name), ex);
      }
    }

    public virtual object GetService(Type serviceType)
    {
      try
      {
        return _injector.Resolve(serviceType);
      }
      catch (InjectException ex)
      {
        throw new ArgumentException(
          string.Format("O serviço \"{0}\" não pôde ser instanciado pois sua implementação não foi configurada.",
                        serviceType.Name), ex);
      }
    }
  }
}
