/*
 * Holds the per-entity inputs that every link of the column mapper chain reads: the other
 * persistent types, the conventions and the class map being filled.
 */
using System;
using System.Collections.Generic;
using Foundation.Persistence.Mapping;
using FluentNHibernate.Mapping;

namespace Foundation.Persistence.NHibernate.Mapping.TypeMapper
{
    internal class ColumnTypeMapperSettings<TEntity>
    {
        public IEnumerable<Type> OtherPersistentTypes { get; private set; }

        public MappingConventions Conventions { get; private set; }

        public ClassMap<TEntity> ClassMap { get; private set; }


        public ColumnTypeMapperSettings(IEnumerable<Type> otherPersistentTypes, MappingConventions conventions, ClassMap<TEntity> classMap)
        {
            // The sequence is copied into a new list, so the chain's entity checks see a fixed
            // set, and a null sequence throws here.
            OtherPersistentTypes = new List<Type>(otherPersistentTypes);
            Conventions = conventions;
            ClassMap = classMap;
        }
    }
}
