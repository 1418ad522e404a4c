/*
 * Abstract startup module for business persistence. It identifies itself as "BusinessPersistence",
 * names the modules it depends on, and supplies the base class with the metadata persistence
 * mapping and the default type mapping factory. The remaining setup is left to subclasses.
 */
using Foundation.Persistence.Mapping;
using Foundation.Persistence.NHibernate.Mapping;

using Foundation.Persistence;
using Foundation.Services;
using Foundation.Persistence.Metadata;

using Foundation.Core.Inject;

namespace Foundation.Persistence.NHibernate
{
    public abstract class NHibernatePersistenceConfigurationBootstrap : PersistenceConfigurationBootstrapBase
    {
        public override string Id { get { return "BusinessPersistence"; } }

        public override string[] DependencyModules
        {
            get 
            {
                return new string[]
                {
                    "ExecutionContext",
                    "Repositories",
                    "MetadataPersistence"
                };
            }
        }

        protected override IPersistenceMapping CreatePersistenceMapping(string persistenceSchemaName, ITypeMappingFactory typeMappingFactory)
        {
            return
                new Foundation.Metadata.Entities.Persistence.MetadataPersistenceMapping(persistenceSchemaName, typeMappingFactory);
        }

        protected override ITypeMappingFactory CreateTypeMappingFactory()
        {
            return new DefaultTypeMappingFactory();
        }
    }
}
