/*
 * Static access point for entity definitions. Each member looks up the MetadataFactory on
 * ApplicationContext.Current at call time and forwards to it, so no reference is cached, and the
 * factory must be attached before any member is used.
 */
using System;
using System.Collections.Generic;
using Foundation.Core.Execution;
using Foundation.Metadata.Entities;

namespace Foundation.Metadata
{
    public static class MetadataContext
    {
        private static MetadataFactory Factory
        {
            get
            {
                return ApplicationContext.Current.Get<MetadataFactory>();
            }
        }

        public static void AddEntity(EntityDefinition definition)
        {
            Factory.AddEntity(definition);
        }

        public static EntityDefinition GetEntity(String name)
        {
            return Factory.GetEntity(name);
        }

        public static IEnumerable<EntityDefinition> Entities
        {
            get
            {
                return Factory.Entities;
            }
        }
    }
}
