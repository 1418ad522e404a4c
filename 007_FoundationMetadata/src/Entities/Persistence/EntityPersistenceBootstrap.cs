/*
 * Builds entity metadata at startup. It creates every EntityPersistenceModule found in the type
 * sources and has each load its entity definitions and bounded-context interfaces into shared
 * collections. Each interface is then assigned to its implementing entity in each schema. Next,
 * modules contribute field factories that FieldLoader applies to the definitions. Finally, all
 * definitions go into a MetadataFactory, which is attached to the application and current
 * operation contexts and then frozen. A handler on the initializing event attaches the factory to
 * later operation contexts.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace Foundation.Metadata.Entities.Persistence
{
    using Foundation.Bootstrap;
    using Foundation.Core.Execution;
    using Foundation.Core.Logging;
    using Foundation.Metadata.Entities.Fields;

    public class EntityPersistenceBootstrap : IBootstrapModule
    {
        #region IBootstrapModule Members

        #region Properties
        /// <summary>
        /// Retorna o Id do módulo.
        /// </summary>
        public string Id
        {
            get
            {
                return "StructureMetadata";
            }
        }

        /// <summary>
        /// Retorna, se houver, os módulos bootstrap de dependência.
        /// </summary>
        /// <returns>Um <see cref="IEnumerable{String}"/> com o Id dos módulos dependentes.</returns>
        public string[] DependencyModules
        {
            get
            {
                // Only the ExecutionContext module must start before this one.
                return new string[]{"ExecutionContext"};
            }
        }
        #endregion
        
        /// <summary>
        /// Método para iniciar a execução do módulo bootstrap.
        /// </summary>
        public void Start(IEnumerable<ITypeSource> typeSources, params object[] parameters)
        {
            IEnumerable<Type> moduleTypes = Platform.LoadTypesOf<EntityPersistenceModule>(typeSources);
            // ToList keeps one set of module instances. They are enumerated twice, for structures
            // and then for field factories, and without it Platform.Create would build new
            // instances on the second pass.
            IList<EntityPersistenceModule> modules =
                moduleTypes.Select(moduleType => Platform.Create<EntityPersistenceModule>(moduleType)).ToList();

            Dictionary<Type, EntityDefinition> definitions = new Dictionary<Type, EntityDefinition>();
            ICollection<Type> boundedContexts = new List<Type>();
            foreach (EntityPersistenceModule module in modules)
            {
                module.LoadStructures();

                foreach (KeyValuePair<Type, EntityDefinition> keyValuePair in module.Definitions)
                {
                    // An entity type may be defined by only one module across all modules. A
                    // second definition stops startup, naming the module in the message.
                    if (definitions.ContainsKey(keyValuePair.Key))
                    {
                        throw new InvalidOperationException(
                            string.Format(
                                "Já foi definido um EntityDefinition para a classe {0}. Foi efetuada uma nova tentativa de definir no módulo {1}.",
                                keyValuePair.Key.Name, module));
                    }
                    definitions.Add(keyValuePair.Key, keyValuePair.Value);
                }

                foreach (Type boundedContext in module.BoundedContexts)
                {
                    // The same rule applies to bounded-context interfaces. The collection is a
                    // list, so Contains scans it linearly.
                    if (boundedContexts.Contains(boundedContext))
                    {
                        throw new InvalidOperationException(
                            string.Format(
                                "Já foi definido um BoundedContext para a interface {0}. Foi efetuada uma nova tentativa de definir no módulo {1}.",
                                boundedContext, module));
                    }

                    boundedContexts.Add(boundedContext);
                }
            }

            // Mapear interface no EntityDefinition
            foreach (Type boundedContext in boundedContexts)
            {
                // Only concrete classes assignable to the interface count. An interface with no
                // implementing definition stops startup.
                List<KeyValuePair<Type,EntityDefinition>> exposingEntities = definitions.Where(p => p.Key.IsClass && boundedContext.IsAssignableFrom(p.Key)).ToList();
                if( exposingEntities.Count == 0 )
                    throw new InvalidOperationException( string.Format("Não foi definida uma implementação da interface {0}.", boundedContext) );

                // Grouping by PersistenceModelName allows one implementation per schema. If two
                // defined classes implement the same interface and share a schema name, startup
                // throws. If their schemas differ, each one gets the interface added to its
                // BoundedContexts.
                var entitiesBySchema = exposingEntities.GroupBy(x => x.Value.PersistenceModelName);
                foreach (var entitiesInSchema in entitiesBySchema)
                {
                    string schemaName = entitiesInSchema.Key;
                    List<KeyValuePair<Type,EntityDefinition>> entitiesToMap = entitiesInSchema.ToList();
                    if( entitiesToMap.Count > 1 )
                        throw new InvalidOperationException( string.Format("Foi definido mais de uma implementação para a mesma interface '{0}' no schema '{1}'.", boundedContext, schemaName) );

                    var entityToMap = entitiesToMap.Single();
                    definitions[entityToMap.Key].BoundedContexts.Add( boundedContext );
                }
            }

            // Field factories are gathered only after every structure is loaded and every
            // interface mapped. InitializeFieldFactories must come before reading FieldFactories,
            // because DefineFieldFactory is ignored until the list exists.
            List<FieldFactory> fieldFactories = new List<FieldFactory>();
            foreach (EntityPersistenceModule module in modules)
            {
                module.InitializeFieldFactories();
                fieldFactories.AddRange(module.FieldFactories);
            }
            FieldLoader fieldLoader = new FieldLoader(fieldFactories);
            // FieldLoader gets every module's factories, in module order, together with the
            // complete set of definitions.
            fieldLoader.LoadFields(definitions);

            MetadataFactory metadataFactory = new MetadataFactory();
            foreach (var definition in definitions.Values)
            {
                metadataFactory.AddEntity(definition);
            }

            // The factory is attached to both contexts before Freeze, and the event handler is
            // registered only after Freeze.
            metadataFactory.Attach(ApplicationContext.Current);
            metadataFactory.Attach(OperationContext.Current);
            metadataFactory.Freeze();

            OperationContext.InitializingEvent.Add(AttachToOperationContext);
        }

        #endregion

        /// <summary>
        /// Runs for each newly initialized operation context. The handler reads the factory back
        /// from ApplicationContext.Current by type and attaches it. An InvalidOperationException is
        /// logged as a warning and the context continues without the factory; other exceptions
        /// propagate.
        /// </summary>
        private void AttachToOperationContext(ExtensibleContext context)
        {
            try
            {
                MetadataFactory metadataFactory = ApplicationContext.Current.Get<MetadataFactory>();
                metadataFactory.Attach(context);
            }
            catch (InvalidOperationException ex)
            {
                LoggingContext.For<EntityPersistenceBootstrap>().Warn("Não foi possível adicionar o MetadataFactory ao OperationContext.", ex);
            }
        }
    }
}
