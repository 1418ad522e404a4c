using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;

namespace Foundation.Core.DataType
{
    /// <summary>
    /// An enumeration open to extension: each value is an instance held in a public static field of the
    /// enumeration's class, compared by reference.
    /// </summary>
    public abstract class ExtendableEnum<T>
    {
        protected ExtendableEnum(T value)
        {
            Value = value;
        }

        public T Value { get; private set; }

        /// <summary>
        /// The instances held in the public static fields of the given enumeration class (and its bases).
        /// </summary>
        public static IEnumerable<ExtendableEnum<T>> DefinedValuesOf(Type enumType)
        {
            return enumType.GetFields(BindingFlags.Public | BindingFlags.Static | BindingFlags.FlattenHierarchy)
                .Where(f => typeof(ExtendableEnum<T>).IsAssignableFrom(f.FieldType))
                .Select(f => (ExtendableEnum<T>)f.GetValue(null))
                .Where(v => v != null)
                .ToList();
        }

        public override string ToString()
        {
            return Convert.ToString(Value);
        }
    }
}
