/*
 * Wraps an object in a Castle proxy and freezes that proxy's interceptor before returning the
 * proxy.
 */
using Foundation.Specification.Proxy.Castle;

namespace Foundation.Specification.Proxy
{
    internal class DynamicProxyFactory<T>
    {
        public static T ConvertObjectToFrozenProxy(T objectToProxy)
        {
            var dynamicProxyGenerator = new CastleDynamicProxy<T>();
            var proxy = dynamicProxyGenerator.CreateClassProxyWithTarget(objectToProxy);

            if (dynamicProxyGenerator.IsFreezable(proxy))
            {
                dynamicProxyGenerator.Freeze(proxy);
            }

            return proxy;
        }
    }
}
