/*
 * Field factory for the scalar types listed in Types and for ExtendableEnum<int> and its
 * subclasses. KnowsType tests for an exact type match, so nullable forms such as int? are rejected
 * and fall through to the next factory. CreateByProperty maps each accepted type to its field
 * class. A property named exactly "ID" becomes an IdentityField, whatever its type.
 */
using System;
using System.Collections.Generic;
using Foundation.Core.Utilities;
using Foundation.Core;
using Foundation.Core.DataType;

namespace Foundation.Metadata.Entities.Fields
{
    class PrimitiveFieldFactory : FieldFactory
    {
        private readonly IList<Type> Types = new List<Type>
                                                  {
                                                      typeof (Boolean),
                                                      typeof (Int32),
                                                      typeof (Decimal),
                                                      typeof (DateTime),
                                                      typeof (String),
                                                      typeof (Int64),
                                                  };

        public override Boolean KnowsType(Type fieldType, IEnumerable<Type> entities)
        {
            // IsAssignableFrom accepts ExtendableEnum<int> itself and any type derived from it.
            return Types.Contains(fieldType) ||
                   typeof(ExtendableEnum<int>).IsAssignableFrom(fieldType);
        }

        public override Field CreateByProperty(System.Reflection.PropertyInfo propertyInfo, IDictionary<Type, EntityDefinition> definitionRegister)
        {
            Contract.Requires<ArgumentNullException>(propertyInfo != null);

            String propName = propertyInfo.Name;
            Type propType = propertyInfo.PropertyType;

            // Makes a direct call with a rejected type fail with ArgumentException instead of
            // reaching the base fallback.
            if (!KnowsType(propType, definitionRegister.Keys))
            {
                throw new ArgumentException(String.Format(
                                                "O tipo do campo \"{0}\" não pode ser manipulado por esta fábrica.", propType));
            }

            // Checked before the type tests, so an ID of type Int32 or String becomes an
            // IdentityField either way. The comparison is case-sensitive, so a property named Id
            // falls through to its type.
            if ("ID".Equals(propName))
            {
                return new IdentityField();
            }
            if (propType == typeof(Boolean))
            {
                return new BooleanField(propName);
            }
            if (propType == typeof(Int32))
            {
                return new IntegerField(propName);
            }
            if (propType == typeof(Decimal))
            {
                return new DecimalField(propName);
            }
            if (propType == typeof(DateTime))
            {
                return new DateTimeField(propName);
            }
            if (propType == typeof(String))
            {
                return new StringField(propName);
            }
            if (propType == typeof(Int64))
            {
                return new LongField(propName);
            }
            if( typeof(ExtendableEnum<Int32>).IsAssignableFrom(propType))
            {
                return new EnumField(propName, propType);
            }
            return base.CreateByProperty(propertyInfo, definitionRegister);
        }
    }
}
