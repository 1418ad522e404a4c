/*
 * Tests whether a type is a bounded-context interface backed by an entity.
 */
using System;
using System.Linq;
using Foundation.Core;
using Foundation.Core.Utilities;

namespace Foundation.Metadata
{
    public static class TypeExtensions
    {
        public static bool IsBoundedContext(this Type type, out Type concreteType)
        {
            if (type.IsInterface && typeof (IBoundedContext).IsAssignableFrom(type))
            {
                // Takes the EntityType of the first registered definition that lists this
                // interface among its BoundedContexts; First throws when no definition does.
                concreteType =
                    MetadataContext.Entities.First(x => x.BoundedContexts.Contains(type)).EntityType;

                // When that type is not an entity, execution falls through, so concreteType is
                // reset to null and false is returned.
                if (concreteType.IsEntity())
                    return true;
            }

            concreteType = null;
            return false;
        }
    }
}
