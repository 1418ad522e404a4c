/*
 * Lets an IMapping chain attach a custom map. UseCustomMapping creates a new T through its
 * parameterless constructor, stores it on the mapping's EntityDefinition as CustomMapping, and
 * returns the same IMapping for further chaining.
 */
using FluentNHibernate.Automapping;
using FluentNHibernate.Mapping;
using Foundation.Metadata.Entities.Persistence;
using Foundation.Persistence.Mapping;
using Foundation.Metadata.Entities;

namespace Foundation.Persistence.NHibernate.Mapping.CustomMapping
{
    public static class CustomMappingExtensions
    {
        public static IMapping UseCustomMapping<T>(this IMapping source)
            where T : IBaseMapping , new()
        {
            EntityDefinition innerEntityContract = source.Entity;
            innerEntityContract.CustomMapping = new T();
            return source;
        }
    }
}
