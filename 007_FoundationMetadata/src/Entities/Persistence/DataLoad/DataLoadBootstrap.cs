/*
 * Startup module that writes seed data. It finds every PersistenceDataLoadModule subclass in the
 * given type sources, creates each through Platform and calls its LoadData. It declares the
 * ExecutionContext, BusinessPersistence and Configuration modules as dependencies, so those start
 * before it.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace Foundation.Metadata.Entities.Persistence.DataLoad
{
    using Castle.Core.Internal;
    using Foundation.Bootstrap;

    public class DataLoadBootstrap : IBootstrapModule
    {
        public string Id
        {
            get { return "DataLoadService"; }
        }

        /// <summary>
        /// Retorna, se houver, os módulos bootstrap de dependência.
        /// </summary>
        /// <returns>Um <see cref="IEnumerable{String}"/> com o Id dos módulos dependentes.</returns>
        public string[] DependencyModules
        {
            get
            {
                return new[]
                           {
                               "ExecutionContext",
                               "BusinessPersistence",
                               "Configuration"
                           };
            }
        }

        public void Start(IEnumerable<ITypeSource> typeSources, params object[] parameters)
        {
            IEnumerable<Type> moduleTypes = Platform.LoadTypesOf<PersistenceDataLoadModule>(typeSources);
            // Select is lazy, so no module exists yet; each one is created only as ForEach in
            // ProcessModules reaches it. Each module is therefore built and loaded before the next
            // is created, and an exception in one LoadData stops the rest.
            IEnumerable<PersistenceDataLoadModule> moduleInstances =
                moduleTypes.Select(moduleType => Platform.Create<PersistenceDataLoadModule>(moduleType));

            ProcessModules(moduleInstances);
        }

        private void ProcessModules(IEnumerable<PersistenceDataLoadModule> modules)
        {
            modules.ForEach(x => x.LoadData());
        }
    }
}
