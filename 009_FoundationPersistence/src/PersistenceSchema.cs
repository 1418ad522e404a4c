namespace Foundation.Persistence
{
    using Foundation.Persistence.Mapping;

    using System.Collections.Generic;

    /// <summary>
    /// Classe base para todo schema de persistência do framework.
    /// </summary>
    public abstract class PersistenceSchema
    {
        /// <summary>
        /// Manipulador de eventos.
        /// </summary>
        /// <param name="session">Sessão.</param>
        public delegate void SessionCreationEventHandler(ISession session);

        /// <summary>
        /// Evento.
        /// </summary>
        public event SessionCreationEventHandler SessionCreating;

        /// <summary>
        /// Cria uma sessão para serviços de persistência neste modelo de dados..
        /// </summary>
        /// <returns>Sessão de persistência de dados.</returns>
        public abstract ISession CreateSession();

        /// <summary>
        /// Nome do esquema de persistência.
        /// </summary>
        public string Name { get; set; }

        /// <summary>
        /// Nome do repositório de mapeamentos deste schema.
        /// </summary>
        public string MappingKind { get; protected set; }

        /// <summary>
        /// Indica se sessões deste esquema de persistência são transacionais por padrão.
        /// </summary>
        public bool DefaultTransactional { get; set; }

        /// <summary>
        /// Repositório de mapeamentos previamente carregado para uso na sessão.
        /// </summary>
        public IEnumerable<IMappingProvider> Mappings { get; set; }

        /// <summary>
        /// Dispara quando uma sessão está sendo criada pelo schema de persistência.
        /// </summary>
        /// <param name="session">Sessão de persistência.</param>
        protected void OnSessionCreating(ISession session)
        {
            // Handlers are read twice, so a handler removed between the check and the call can see
            // a null invoke.
            if (SessionCreating != null)
            {
                SessionCreating.Invoke(session);
            }
        }
    }
}
