using System.Collections.Generic;

using Foundation.Bootstrap;
using Foundation.Persistence;
using Foundation.Specification;

namespace Foundation.Persistence.Specification
{
    /// <summary>
    /// Bootstrap para iniciar os serviços do módulo de "PersistenceSpecification".
    /// </summary>
    public class PersistenceSpecificationBootstrap : IBootstrapModule
    {
        #region IBootstrapModule Members

        /// <summary>
        /// Pega o identificador do módulo de inicialização.
        /// </summary>
        public string Id
        {
            get { return "PersistenceSpecification"; }
        }

        /// <summary>
        /// Identificador dos módulos de inicialização que precisam ser inicializados antes 
        /// de inicializar o atual.
        /// </summary>
        public string[] DependencyModules
        {
            // These modules must start first, because Start reads the persistence schemas and
            // their sessions must already exist.
            get { return new string[] { "Repositories", "ValidationService", "BusinessPersistence" }; }
        }

        /// <summary>
        /// Inicializa o módulo de inicialização.
        /// </summary>
        /// <param name="typeSources">Fonte de tipos que o sistema foi configurado.</param>
        /// <param name="parameters">Paramêtros específicos para o módulo de inicialização.</param>
        public void Start(IEnumerable<ITypeSource> typeSources, params object[] parameters)
        {
            // Only schemas registered at start-up get the handler, so a schema added later will
            // not validate its manipulations.
            var persistenceSchemas = RepositoryContext.GetPersistenceSchemas();

            foreach (var persistenceSchema in persistenceSchemas)
            {
                persistenceSchema.SessionCreating += session =>
                {
                    // Sessions that do not support manipulation events are left untouched and skip
                    // validation.
                    var repoSession = session as IManipulationSession;

                    if (repoSession != null)
                    {
                        // Every session gets its own event instance, and any event that was
                        // already assigned is replaced.
                        repoSession.ManipulatingEvent = new DefaultRepositoryManipulateEvent();
                    }
                };
            }
        }

        #endregion

    }
}
