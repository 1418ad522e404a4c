/*
 * Builds a persistent type mapping for each requested entity type and records each mapping
 * provider it creates, so they can be read back together. GetMappingProviders hands out the
 * factory's own list, so types mapped after it is read still show up in it.
 */
using System;
using System.Collections.Generic;
using Foundation.Persistence.Mapping;
using Foundation.Persistence.NHibernate.Mapping.AttributeMapper;

namespace Foundation.Persistence.NHibernate.Mapping
{
    internal class DefaultTypeMappingFactory : ITypeMappingFactory
    {
        private readonly IList<IMappingProvider> _mappingProviders;

        public DefaultTypeMappingFactory()
        {
            _mappingProviders = new List<IMappingProvider>();
        }

        public IPersistentTypeMapping<T> GetMapperFor<T>(MappingConventions conventions, IEnumerable<Type> otherPersistentTypes) where T : class
        {
            var type = typeof(T);
            // Only concrete classes pass. Static classes count as abstract in reflection, so they
            // are rejected along with interfaces.
            if (type.IsAbstract || type.IsInterface || (type.IsAbstract && type.IsSealed))
            {
                throw new ApplicationException(string.Format("O tipo {0} é uma classe abstrata, uma interface ou uma classe estática, e por isso não pode ser mapeada. Assembly: {1}", type.FullName, type.Assembly.FullName));
            }

            var mappingProvider = new MappingProvider(type);
            var attributeMapper = new ColumnAttributeMapper();
            var persistentTypeMapping = new PersistentTypeMapping<T>(mappingProvider, conventions, otherPersistentTypes,attributeMapper);
            // Calling this twice for the same T adds two providers, because nothing here checks
            // for one already recorded.
            _mappingProviders.Add(persistentTypeMapping.MappingProvider);
            return persistentTypeMapping;
        }

        public IEnumerable<IMappingProvider> GetMappingProviders()
        {
            return _mappingProviders;
        }
    }
}
