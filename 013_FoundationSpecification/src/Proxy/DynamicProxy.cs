/*
 * Abstract proxy factory whose protected checks turn a null freezable into
 * NotFreezableObjectException. Derived classes resolve an object to its IFreezable and pass the
 * result here, so a null argument means the object did not come from this proxy code.
 */
using Foundation.Specification.Exceptions;
using Foundation.Specification.Extensions;
using Foundation.Specification.Interfaces;

namespace Foundation.Specification.Proxy
{
    internal abstract class DynamicProxy<TProxyable>
    {
        public abstract TProxyable CreateClassProxy();

        public abstract TProxyable CreateClassProxyWithTarget(TProxyable proxyableObject);

        protected bool IsFreezable(object proxy)
        {
            if (proxy == null)
            {
                throw new NotFreezableObjectException("O objeto informado não foi criado pelo proxy dinâmico do foundation.");
            }

            // A non-null argument coming from CastleDynamicProxy is already an IFreezable, so this
            // returns true whenever no exception is thrown.
            return proxy is IFreezable;
        }

        protected bool IsFrozen(IFreezable proxy)
        {
            if (proxy == null)
            {
                throw new NotFreezableObjectException("O objeto informado não foi criado pelo proxy dinâmico do foundation.");
            }

            return proxy.IsFrozen();
        }

        protected void Freeze(IFreezable proxy)
        {
            if (proxy == null)
            {
                throw new NotFreezableObjectException("O objeto informado não foi criado pelo proxy dinâmico do foundation.");
            }

            proxy.Freeze();
        }
    }
}
