/*
 * Builds Castle class proxies of TProxyable whose calls pass through
 * CastleDynamicProxyInterceptor. CastleDynamicProxyInspector chooses which members are
 * intercepted, and the selector filters the interceptors for each method. After a proxy with a
 * target is built, a walk over its class-typed properties wraps each reachable EntityBase value in
 * a proxy of its own. IsFreezable, IsFrozen and Freeze accept any object, pull the interceptor out
 * of a Castle proxy and hand it to the base checks, so freezing a proxy sets the flag on its
 * interceptor.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using Castle.DynamicProxy;
using Foundation.Core;
using Foundation.Specification.Interfaces;

namespace Foundation.Specification.Proxy.Castle
{
    internal class CastleDynamicProxy<TProxyable> : DynamicProxy<TProxyable>
    {
        private static readonly ProxyGenerator SharedProxyGenerator = new ProxyGenerator(new PersistentProxyBuilder());
        private readonly ProxyGenerator _castleDynamicProxy;

        public CastleDynamicProxy()
        {
            // PersistentProxyBuilder is the Castle builder whose generated assembly can be saved.
            // One generator is shared by all instances for the same TProxyable, so its type cache
            // and module scope are reused.
            _castleDynamicProxy = SharedProxyGenerator;
        }

        public override TProxyable CreateClassProxy()
        {
            var options = CreateProxyGenerationOptions();
            // Creates a subclass proxy with no target. Each proxy gets a new interceptor of its
            // own, so the frozen flag belongs to one proxy and is not shared between proxies.
            var proxy = _castleDynamicProxy.CreateClassProxy(typeof (TProxyable),
                                                             options,
                                                             new CastleDynamicProxyInterceptor());

            return (TProxyable) proxy;
        }

        public override TProxyable CreateClassProxyWithTarget(TProxyable proxyableObject)
        {
            // The returned proxy forwards calls to proxyableObject. The property walk runs
            // afterwards on the proxy, so it reads values through the proxy's intercepted getters.
            var proxy = CreateClassProxyWithTarget(typeof (TProxyable), proxyableObject);
            GenerateObjectMembersProxy(typeof (TProxyable), proxy);

            return (TProxyable) proxy;
        }

        private object CreateClassProxyWithTarget(Type type, object proxyableObject)
        {
            var options = CreateProxyGenerationOptions();
            return _castleDynamicProxy.CreateClassProxyWithTarget(type,
                                                                  proxyableObject,
                                                                  options,
                                                                  new CastleDynamicProxyInterceptor());
        }

        /// <summary>
        /// This hides the base method with new. For a non-proxy, or a proxy without a
        /// DynamicProxyInterceptor, AsFreezableProxy yields null, and the base then throws
        /// NotFreezableObjectException instead of returning false.
        /// </summary>
        public new bool IsFreezable(object entity)
        {
            if (entity == null)
            {
                throw new ArgumentNullException("entity");
            }

            return base.IsFreezable(AsFreezableProxy(entity));
        }

        public bool IsFrozen(object entity)
        {
            if (entity == null)
            {
                throw new ArgumentNullException("entity");
            }

            return base.IsFrozen(AsFreezableProxy(entity));
        }

        /// <summary>
        /// Sets the flag on the proxy's interceptor; after this, ValidateInterception on that
        /// interceptor rejects setter calls with ObjectFrozenException.
        /// </summary>
        public void Freeze(object entity)
        {
            if (entity == null)
            {
                throw new ArgumentNullException("entity");
            }

            base.Freeze(AsFreezableProxy(entity));
        }

        private IFreezable AsFreezableProxy(object entity)
        {
            var proxyTargetAccessor = entity as IProxyTargetAccessor;
            if (proxyTargetAccessor == null)
            {
                return null;
            }

            // The first DynamicProxyInterceptor found is the one whose flag the freeze methods act
            // on. The as cast cannot turn a found one into null, because DynamicProxyInterceptor
            // implements IFreezable.
            return proxyTargetAccessor.GetInterceptors()
                                      .FirstOrDefault(i => i is DynamicProxyInterceptor) as IFreezable;
        }

        private ProxyGenerationOptions CreateProxyGenerationOptions()
        {
            // New options are built for each proxy: the inspector decides which methods are
            // intercepted, and the selector drops the validating interceptor from non-property
            // methods.
            return new ProxyGenerationOptions(new CastleDynamicProxyInspector())
                   {
                       Selector = new CastleDynamicProxyInterceptorSelector(),
                   };
        }

        private void GenerateObjectMembersProxy(Type type, object proxyableObject)
        {
            GenerateObjectMembersProxy(type, proxyableObject, new List<object>());
        }

        private void GenerateObjectMembersProxy(Type type, object proxyableObject, List<object> visited)
        {
            foreach (var propertyInfo in type.GetProperties())
            {
                if (propertyInfo.PropertyType.IsClass)
                {
                    var innerEntityValue = propertyInfo.GetValue(proxyableObject, null);
                    // ReferenceEquals keeps two distinct entities apart even when Equals calls
                    // them equal; the list is scanned from the start on every check.
                    if (innerEntityValue is EntityBase && !visited.Any(v => ReferenceEquals(v, innerEntityValue)))
                    {
                        visited.Add(innerEntityValue);
                        // The inner proxy is built for the value's runtime type, so a derived
                        // entity gets a proxy of its own class.
                        var innerEntityProxy = CreateClassProxyWithTarget(innerEntityValue.GetType(), innerEntityValue);
                        // Recursion is on the proxy type. Entities already visited are skipped,
                        // so a cycle of EntityBase references stops.
                        GenerateObjectMembersProxy(innerEntityProxy.GetType(), innerEntityProxy, visited);
                    }
                }
            }
        }
    }
}
