using System;

namespace Foundation.Configuration
{
    /// <summary>
    /// Classe que nos da acesso as configurações
    /// </summary>
    public sealed class Settings
    {
        /// <summary>
        /// Gerenciador da configuração
        /// </summary>
        internal static IConfigurationManager ConfigurationManager { get; set; }

        /// <summary>
        /// Instância única da configuração (evitar ler do arquivo)
        /// </summary>
        private static Settings _instance;

        /// <summary>
        /// Obtém a instância única da configuração
        /// </summary>
        public static Settings Instance
        {
            get
            {
                // The check and assignment are not synchronized, so concurrent first reads can
                // each build an instance; the last write wins.
                if (_instance == null)
                {
                    _instance = new Settings();
                }
                return _instance;
            }
        }        

        /// <summary>
        /// Configurações do Database
        /// </summary>
        public IDatabaseConfiguration Database { get; private set; }

        /// <summary>
        /// Indica se está no ambiente de teste
        /// </summary>
        public bool TestEnvironment { get; private set; }

        /// <summary>
        /// Indica se foi setado o modo debug no .config do caller        
        /// </summary>
        public bool Debug { get; private set; }

        /// <summary>
        /// Configurações do ExecutionContext        
        /// </summary>
        public IExecutionContextConfiguration ExecutionContext { get; private set; }

        /// <summary>
        /// Configurações do UIDProviderService        
        /// </summary>
        public IUIDProviderServiceConfiguration UIDProviderService { get; private set; }

        /// <summary>
        /// Configurações da fila de mensagens
        /// </summary>
        public IMessagingQueueConfiguration MessagingQueue { get; private set; }

        /// <summary>
        /// Construtor privado
        /// </summary>
        private Settings()
        {
            // A manager assigned beforehand, as tests do, is kept; otherwise the application
            // configuration file is read, and the chosen manager stays set for later instances.
            ConfigurationManager = ConfigurationManager ?? new DefaultConfigurationManager();

            var foundation = ConfigurationManager.GetSection("foundation");

            // Covers both a missing section and one declared with a different handler type.
            if (foundation == null)
            {
                throw new ApplicationException("Não há seção <foundation> ou arquivo de configuração configurado para a DLL em uso.");
            }

            // The section's elements are stored as their interfaces, so later reads go through the
            // loaded section objects.
            this.Database = foundation.Database;
            this.Debug = foundation.Debug;
            this.ExecutionContext = foundation.ExecutionContext;
            this.UIDProviderService = foundation.UIDProviderService;
            this.MessagingQueue = foundation.MessagingQueue;
        }

        /// <summary>
        /// Construtor de teste
        /// </summary>
        /// <param name="database">Configurações do Database</param>
        /// <param name="debug">Indica o modo debug</param>
        /// <param name="executionContext">Configurações do ExecutionContext</param>
        /// <param name="messagingQueueConfiguration">Configurações da fila de mensagens</param>
        public Settings(IDatabaseConfiguration database, bool debug, IExecutionContextConfiguration executionContext, IMessagingQueueConfiguration messagingQueueConfiguration)
        {
            // UIDProviderService is not a parameter here and stays null in test instances.
            if (database == null)
            {
                throw new ArgumentNullException("database");
            }

			if (executionContext == null)
			{
				throw new ArgumentNullException("executionContext");
			}

            if (messagingQueueConfiguration == null)
            {
                // The reported parameter name differs from the actual parameter name.
                throw new ArgumentNullException("messagingqueue");
            }

            this.Database = database;
            this.Debug = debug;
            this.ExecutionContext = executionContext;
            this.MessagingQueue = messagingQueueConfiguration;
            // This flag is only set here; the file-based constructor leaves it false.
            this.TestEnvironment = true;

            // Replaces the shared instance, so later Instance reads return these test settings
            // until ClearInstance runs.
            _instance = this;
        }

        /// <summary>
        /// Set de instancia de configuração para nulo para uso em testes de unidade.
        /// </summary>
        internal static void ClearInstance()
        {
            // The next Instance read builds from ConfigurationManager again, and the manager
            // itself is not reset.
            _instance = null;
        }
    }
}
