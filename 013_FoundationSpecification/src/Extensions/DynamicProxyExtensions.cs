/*
 * Classifies reflected methods as property accessors by their name prefix.
 */
using System;
using System.Reflection;

namespace Foundation.Specification.Extensions
{
    public static class DynamicProxyExtensions
    {
        public static bool IsProperty(this MethodInfo methodInfo)
        {
            // Also requires the special-name flag, so an ordinary method named get_Value is not a
            // property.
            return methodInfo != null && methodInfo.IsSpecialName && (methodInfo.IsSetter() || methodInfo.IsGetter());
        }

        public static bool IsSetter(this MethodInfo methodInfo)
        {
            // Reads Name directly, so unlike IsProperty this needs a non-null method.
            return methodInfo.Name.StartsWith("set_", StringComparison.Ordinal);
        }

        public static bool IsGetter(this MethodInfo methodInfo)
        {
            return methodInfo.Name.StartsWith("get_", StringComparison.Ordinal);
        }
    }
}
