/*
 * Decides, while a proxy is being generated, which members are intercepted and which members abort
 * generation. Only property accessors are intercepted. A member that Castle cannot proxy makes
 * generation fail with an exception that names it.
 */
using System;
using System.Reflection;
using Foundation.Specification.Exceptions;
using Foundation.Specification.Extensions;

namespace Foundation.Specification.Proxy
{
    internal abstract class DynamicProxyInspector
    {
        protected bool ShouldProxyMember(Type type, MethodInfo methodInfo)
        {
            if (type == null)
            {
                throw new ArgumentNullException("type");
            }
            if (methodInfo == null)
            {
                throw new ArgumentNullException("methodInfo");
            }

            // Ordinary methods return false, so only getters and setters pass through the
            // interceptor.
            return methodInfo.IsProperty();
        }

        protected void NotifyMemberPrerequisitesFailure(Type type, MethodInfo methodInfo)
        {
            if (type == null)
            {
                throw new ArgumentNullException("type");
            }
            if (methodInfo == null)
            {
                throw new ArgumentNullException("methodInfo");
            }

            // The two checks run in order: a reported member that is not a property accessor fails
            // first, and an accessor that is not virtual fails second.
            if (!methodInfo.IsProperty())
            {
                throw new NonProxyableMemberException("O membro informado não é uma propriedade válida para a criação do proxy. Nome do membro: " +
                                                      methodInfo.Name);
            }

            if (!methodInfo.IsVirtual)
            {
                // Cutting four characters drops the accessor prefix, so both set_Name and get_Name
                // report Name.
                throw new NonVirtualMemberException(string.Format(
                    "A propriedade {0} não é virtual. Não é possível aplicar o proxy a classes com propriedades não virtuais.",
                    methodInfo.Name.Substring("set_".Length)));
            }
        }

        /// <summary>
        /// Empty body; Castle calls it once it has finished inspecting a type.
        /// </summary>
        protected void MembersInterceptionCompleteNotifier() {}
    }
}
