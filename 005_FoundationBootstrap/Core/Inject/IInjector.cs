/*
 * Builds an instance of a requested type, generically or from a Type.
 */
using System;

namespace Foundation.Core.Inject
{
    public interface IInjector
    {
        T Resolve<T>();

        object Resolve(Type type);
    }
}
