/*
 * Hands out a mapping builder for a class type T, given conventions and the other persistent
 * types, and lists the mapping providers it can supply.
 */
using System;
using System.Collections.Generic;
using Foundation.Bootstrap;
using Foundation.Bootstrap.MappingEngines;

// ReSharper disable once CheckNamespace
namespace Foundation.Persistence.Mapping
{
    public interface ITypeMappingFactory
    {
        IPersistentTypeMapping<T> GetMapperFor<T>(MappingConventions conventions, IEnumerable<Type> otherPersistentTypes) where T : class;

        IEnumerable<IMappingProvider> GetMappingProviders();
    }
}
