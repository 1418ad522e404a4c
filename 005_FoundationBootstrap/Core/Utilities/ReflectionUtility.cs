using System;
using System.Linq;
using System.Reflection;

namespace Foundation.Core.Utilities
{
    public static class ReflectionUtility
    {
        public static object CreateObject(Type type)
        {
            return Activator.CreateInstance(type, true);
        }

        public static object CreateObject(Type type, BindingFlags bindingFlags, params object[] args)
        {
            return Activator.CreateInstance(type, bindingFlags, null, args, null);
        }

        /// <summary>
        /// The non-public instance field of the object's own class or of a base class; null if none.
        /// </summary>
        public static FieldInfo GetPrivateField<T>(this T obj, string fieldName)
        {
            for (Type type = obj.GetType(); type != null; type = type.BaseType)
            {
                FieldInfo field = type.GetField(fieldName, BindingFlags.Instance | BindingFlags.NonPublic);
                if (field != null)
                    return field;
            }
            return null;
        }

        /// <summary>
        /// True when the generic definition is the open generic type itself or derives from it or
        /// implements it (List&lt;&gt; and ISet&lt;&gt; for IEnumerable&lt;&gt;).
        /// </summary>
        public static bool IsBindConsistent(Type openGenericType, Type genericDefinition)
        {
            if (genericDefinition == openGenericType)
                return true;

            for (Type type = genericDefinition.BaseType; type != null; type = type.BaseType)
            {
                if (type.IsGenericType && type.GetGenericTypeDefinition() == openGenericType)
                    return true;
            }

            return genericDefinition.GetInterfaces()
                .Any(i => i.IsGenericType && i.GetGenericTypeDefinition() == openGenericType);
        }
    }
}
