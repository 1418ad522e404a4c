/*
 * Bootstrap module with the Id MetadataPersistence that depends on the ExecutionContext and
 * Repositories modules. On start it adds a MetadataPersistenceSchema to the repository
 * configuration, opens a session on it and saves every entity definition registered in
 * MetadataContext at that moment. Definitions added after this step are not saved by it.
 */
using System.Collections.Generic;
using System.Linq;
using Foundation.Bootstrap;
using Castle.Core;
using Foundation.Core;
using Foundation.Core.Execution;
using Foundation.Persistence;

namespace Foundation.Metadata
{
    public class MetadataPersistenceConfigurationBootstrap : IBootstrapModule
    {
        public string Id
        {
            get { return "MetadataPersistence"; }
        }

        public string[] DependencyModules
        {
            get
            {
                return new string[]
                            {
                                "ExecutionContext",
                                "Repositories",
                            };
            }
        }


        public void Start(IEnumerable<ITypeSource> typeSources, params object[] parameters)
        {
            RepositoryConfiguration repositoryConfiguration = ApplicationContext.Current.Get<RepositoryConfiguration>();           
            MetadataPersistenceSchema schema = new MetadataPersistenceSchema();
            repositoryConfiguration.AddSchema(schema);

            ISession session = schema.CreateSession();
            IRepository repository = RepositoryContext.GetRepository(session);
            // ToList copies the definitions first, so the saves loop over a snapshot and not over
            // the factory's live list.
            MetadataContext.Entities.ToList().ForEach(repository.Save);
        }
    }
}
