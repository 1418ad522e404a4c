/*
 * Holds the frozen flag for one interceptor, which both IFreezable callers and the interception
 * check read. Once Freeze runs, ValidateInterception rejects setter calls but still lets other
 * methods through. The flag only ever goes from false to true, because Unfreeze always throws.
 */
using System;
using System.Reflection;
using Foundation.Specification.Exceptions;
using Foundation.Specification.Extensions;
using Foundation.Specification.Interfaces;

namespace Foundation.Specification.Proxy
{
    internal abstract class DynamicProxyInterceptor : IFreezable
    {
        private bool _isFrozen;

        public DynamicProxyInterceptor()
        {
            _isFrozen = false;
        }

        public bool IsFrozen()
        {
            return _isFrozen;
        }

        public void Freeze()
        {
            _isFrozen = true;
        }

        public void Unfreeze()
        {
            throw new InvalidOperationException("Implementação: Não é permitido tornar aberta a alteração de propriedades dos objetos em validação.");
        }

        protected void ValidateInterception(MethodInfo methodInfo)
        {
            if (methodInfo == null)
            {
                throw new ArgumentNullException("methodInfo");
            }
            // Before Freeze every setter is allowed. Afterwards a setter fails with
            // ObjectFrozenException naming the accessor, for example set_Name.
            if (_isFrozen && methodInfo.IsSetter())
            {
                throw new ObjectFrozenException(string.Format("Tentativa de acesso à propriedade {0}. Durante a validação entidades são imutáveis.",
                                                              methodInfo.Name));
            }
        }
    }
}
