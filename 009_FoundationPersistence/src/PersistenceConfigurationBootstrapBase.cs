using Foundation.Persistence.Mapping;

namespace Foundation.Persistence
{
    using Foundation.Bootstrap;
    using Foundation.Core;
    using Foundation.Core.Execution;

    using System.Collections.Generic;

    /// <summary>
    /// Classe utilizada para iniciar o mecanismo de configuração da persistência.
    /// </summary>
    public abstract class PersistenceConfigurationBootstrapBase : IBootstrapModule
    {
        /// <summary>
        /// ID do módulo.
        /// </summary>
        public abstract string Id { get; }

        /// <summary>
        /// Módulos dependentes deste.
        /// </summary>
        public abstract string[] DependencyModules { get; }

        /// <summary>
        /// Cria o gerenciador de tipos do modelo que será utilizado pelos diretores de mapeamento.
        /// </summary>
        /// <returns>Fabrica de tipos de mapeamento.</returns>
        protected abstract ITypeMappingFactory CreateTypeMappingFactory();

        /// <summary>
        /// Cria o objeto encarregado de mapear o modelo de domínio para o modelo de persistência.
        /// </summary>
        /// <param name="persistenceSchemaName">Nome do schema.</param>
        /// <param name="typeMappingFactory">Fabrica de tipos de mapeamento.</param>
        /// <returns>Diretor de mapeamentos.</returns>
        protected abstract IPersistenceMapping CreatePersistenceMapping(string persistenceSchemaName, ITypeMappingFactory typeMappingFactory);

        /// <summary>
        /// Cria o schema instanciado concreto adequado para implementar o mecanismo escolhido de persistência.
        /// O mapeamento deste schema será carregado automaticamente posteriormente.
        /// </summary>
        /// <returns>Mecanismo de persistência.</returns>
        protected abstract PersistenceSchema CreatePersistenceSchema();

        /// <summary>
        /// Inicializa o módulo.
        /// </summary>
        /// <param name="typeSources">Fontes de tipos de entidades do modelo.</param>
        /// <param name="parameters">Parâmetros adicionais.</param>
        public void Start(IEnumerable<ITypeSource> typeSources, params object[] parameters)
        {
            // CRIA E INICIALIZA SCHEMA
            PersistenceSchema schema = CreatePersistenceSchema();
            // The name must be set by CreatePersistenceSchema, because the mapping is loaded for
            // that name before the schema is registered.
            schema.Mappings = LoadMapping(schema.Name);
            
            // REGISTRA SCHEMA
            RepositoryConfiguration config = ApplicationContext.Current.Get<RepositoryConfiguration>();
            // Registered only after Mappings is set, so the stored schema already holds its
            // mappings. ApplicationContext must already provide a RepositoryConfiguration, or this
            // call fails.
            config.AddSchema(schema);
        }

        /// <summary>
        /// Carrega o mapeamento que gerará a configuração adequada para a persistência do domínio.
        /// </summary>
        /// <param name="persistenceSchemaName">Nome do schema de persistência atual.</param>
        /// <returns>Configuração de acordo com o motor de persistência escolhido.</returns>
        private IEnumerable<IMappingProvider> LoadMapping(string persistenceSchemaName)
        {
            // The type factory is created before the mapping, which needs it.
            ITypeMappingFactory typeMappingFactory = CreateTypeMappingFactory();
            IPersistenceMapping persistenceMapping = CreatePersistenceMapping(persistenceSchemaName, typeMappingFactory);

            // Map is called once per start; the result is stored as returned and not re-evaluated
            // here.
            return persistenceMapping.Map();
        }
    }
}
