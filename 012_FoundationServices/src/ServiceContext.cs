/*
 * Static entry point that resolves services from the ServiceFactory stored in the current
 * operation context, rejecting any requested type that is not an interface.
 */
using System;
using Foundation.Core.Execution;

namespace Foundation.Services
{
  public static class ServiceContext
  {
    private static ServiceFactory Manager
    {
      // The factory is read on each call rather than cached, so each operation context resolves
      // through its own factory.
      get { return OperationContext.Current.Get<ServiceFactory>(); }
    }

    public static TService GetService<TService>()
    {
      var serviceType = typeof(TService);

      if (!serviceType.IsInterface)
      {
        throw new InvalidOperationException(string.Format("O tipo genérico informado {0} deve ser uma interface.", serviceType.Name));
      }

      return Manager.GetService<TService>();
    }

    public static object GetService(Type serviceType)
    {
      if (!serviceType.IsInterface)
      {
        throw new InvalidOperationException(string.Format("O tipo genérico informado {0} deve ser uma interface.", serviceType.Name));
      }

      return Manager.GetService(serviceType);
    }
  }
}
