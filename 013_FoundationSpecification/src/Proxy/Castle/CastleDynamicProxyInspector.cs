/*
 * Adapts DynamicProxyInspector to Castle's IProxyGenerationHook, so Castle asks it which methods
 * to intercept and reports each non-proxyable member to it.
 */
using System;
using System.Reflection;
using Castle.DynamicProxy;

namespace Foundation.Specification.Proxy.Castle
{
    internal class CastleDynamicProxyInspector : DynamicProxyInspector, IProxyGenerationHook
    {
        public void MethodsInspected()
        {
            MembersInterceptionCompleteNotifier();
        }

        public void NonProxyableMemberNotification(Type type, MemberInfo memberInfo)
        {
            // A member that is not a MethodInfo becomes null here and ends in
            // ArgumentNullException.
            var methodInfo = memberInfo as MethodInfo;
            NotifyMemberPrerequisitesFailure(type, methodInfo);
        }

        public bool ShouldInterceptMethod(Type type, MethodInfo methodInfo)
        {
            return ShouldProxyMember(type, methodInfo);
        }
    }
}
