/*
 * Maps CLR property types to the custom NHibernate types used for them. The exact type is looked
 * up first, then its direct base type.
 */
using System.Collections.Generic;
using System.Linq;

namespace Foundation.Persistence.NHibernate.CustomDataTypes
{
    public static class UserTypeSelector
    {
        private static readonly Dictionary<System.Type, System.Type> _types = new Dictionary<System.Type, System.Type>
        {
            { typeof(System.IO.Stream), typeof(StreamUserType) },
            { typeof(Foundation.Core.DataType.XmlContent), typeof(XmlContentUserType)},
            { typeof(System.Enum), typeof(int) },
        };

        public static bool KnowsType(System.Type fieldType)
        {
            // Only one level of inheritance is checked: a class whose base type is itself a Stream
            // subclass is not known.
            return _types.Keys.Contains(fieldType) || (fieldType.BaseType != null && _types.Keys.Contains(fieldType.BaseType));
        }

        public static System.Type CustomDataTypeByType(System.Type fieldType)
        {
            System.Type type = null;
         
            // Enum types resolve through their base type System.Enum to int. Null is returned when
            // neither the type nor its base type has an entry.
            _types.TryGetValue(fieldType, out type);

            if (type == null && fieldType.BaseType != null)
            {
                _types.TryGetValue(fieldType.BaseType, out type);
            }

            return type;
        }
    }
}
