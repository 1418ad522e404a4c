/*
 * Field factory that accepts only properties declared as System.Type and turns each one into a
 * TypeField named after the property. It ignores the entity list and the definition register.
 */
using System;
using System.Collections.Generic;
using System.Reflection;
using Foundation.Core.Utilities;
using Foundation.Core;

namespace Foundation.Metadata.Entities.Fields
{
    class CustomFieldFactory : FieldFactory
    {
        public override bool KnowsType(Type fieldType, IEnumerable<Type> entities)
        {
            return fieldType == typeof(Type);
        }

        public override Field CreateByProperty(PropertyInfo propertyInfo, IDictionary<Type, EntityDefinition> definitionRegister)
        {
            return new TypeField(propertyInfo.Name);
        }
    }
}
