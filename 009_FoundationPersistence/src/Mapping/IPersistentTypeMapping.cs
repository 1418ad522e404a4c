/*
 * Per-type mapping builder for T that maps properties by name with field options, returning field
 * handles, and exposes its provider, type and conventions.
 */
using System;
using Foundation.Bootstrap.MappingEngines;

namespace Foundation.Persistence.Mapping
{
    public interface IPersistentTypeMapping<T>
    {
        IPersistentTypeFieldMapping MapProperty(string propertyName, FieldOptions fieldOptions);

        IMappingProvider MappingProvider { get; }

        Type PersistentType { get; }

        MappingConventions Conventions { get; }
    }
}
