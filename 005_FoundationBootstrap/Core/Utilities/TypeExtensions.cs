/*
 * Type tests that classify properties: entities by EntityBase, entity collections, Nullable<>,
 * DateTime, and subclasses of ExtendableEnum<>.
 */
using System;
using System.Collections.Generic;
using Foundation.Core.DataType;

namespace Foundation.Core.Utilities
{
    public static class TypeExtensions
    {
        public static bool IsEntity(this Type type)
        {
            return typeof(EntityBase).IsAssignableFrom(type);
        }

        /// <summary>
        /// A generic IEnumerable of entities, such as IList&lt;Pessoa&gt;.
        /// </summary>
        public static bool IsEntityCollection(this Type type)
        {
            if (!type.IsGenericType)
                return false;

            Type[] arguments = type.GetGenericArguments();
            // Example: IList<Pessoa> passes; Dictionary<int, Pessoa> fails for having two
            // arguments, and a non-generic collection fails at the first check.
            return arguments.Length == 1 && arguments[0].IsEntity()
                   && typeof(IEnumerable<>).MakeGenericType(arguments[0]).IsAssignableFrom(type);
        }

        public static bool IsNullable(this Type type)
        {
            // Only the Nullable<> wrapper counts: int? is true, while string and other reference
            // types are false.
            return type.IsGenericType && type.GetGenericTypeDefinition() == typeof(Nullable<>);
        }

        public static bool IsDateTime(this Type type)
        {
            return type == typeof(DateTime) || type == typeof(DateTime?);
        }

        public static bool IsExtendableEnum(this Type type)
        {
            // Walks up the base classes, so a class deriving from ExtendableEnum<X> through
            // several levels still counts.
            for (Type current = type; current != null; current = current.BaseType)
            {
                if (current.IsGenericType && current.GetGenericTypeDefinition() == typeof(ExtendableEnum<>))
                    return true;
            }
            return false;
        }

        public static bool IsOfType<T>(this Type type)
        {
            return typeof(T).IsAssignableFrom(type);
        }
    }
}
