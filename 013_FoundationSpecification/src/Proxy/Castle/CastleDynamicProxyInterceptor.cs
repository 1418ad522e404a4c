/*
 * Intercept applies the frozen check before letting the call reach the proxied code. The selector
 * keeps that interceptor only on property accessors.
 */
using System;
using System.Linq;
using Castle.DynamicProxy;
using Foundation.Specification.Extensions;

namespace Foundation.Specification.Proxy.Castle
{
    internal class CastleDynamicProxyInterceptor : DynamicProxyInterceptor, IInterceptor
    {
        public void Intercept(IInvocation invocation)
        {
            if (invocation == null)
            {
                throw new ArgumentNullException("invocation");
            }

            ValidateInterception(invocation.Method);

            // Proceed runs only after the check, so a rejected setter never reaches the target.
            invocation.Proceed();
        }
    }

    internal class CastleDynamicProxyInterceptorSelector : IInterceptorSelector
    {
        public IInterceptor[] SelectInterceptors(Type type, System.Reflection.MethodInfo method, IInterceptor[] interceptors)
        {
            if (method.IsProperty())
            {
                return interceptors;
            }

            // Other methods keep any remaining interceptors, just without the validating one.
            return interceptors.Where(i => !(i is CastleDynamicProxyInterceptor))
                               .ToArray();
        }
    }
}
