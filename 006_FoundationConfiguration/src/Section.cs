using System.Configuration;

namespace Foundation.Configuration
{
    /// <summary>
    /// Classe que representa o elemento foundation
    /// </summary>
    public class Section : ConfigurationSection
    {
        /// <summary>
        /// Obtém o elemento con a configuração de executioncontext
        /// </summary>
        [ConfigurationProperty("executioncontext", IsRequired = false)]
        public ExecutionContextElement ExecutionContext
        {
            // For an absent optional child element, System.Configuration returns an element with
            // defaults, not null, so the required attributes of that element are not checked in
            // that case.
            get { return (ExecutionContextElement)this["executioncontext"]; }
        }

        /// <summary>
        /// Obtém o elemento da informação do debug
        /// </summary>
        [ConfigurationProperty("debug", IsRequired = false)]
        public bool Debug
        {
            // Defaults to false when the attribute is absent.
            get { return (bool)this["debug"]; }
        }

        /// <summary>
        /// Obtém o elemento com as configurações de acesso a base de dados
        /// </summary>
        [ConfigurationProperty("database", IsRequired = false)]
        public DatabaseElement Database
        {
            // When the database element is absent the returned element still exists, and reading
            // ConnectionString then looks up an empty connection name.
            get { return (DatabaseElement)this["database"]; }
        }

		
        /// <summary>
        /// Obtém o elemento com as configurações de acesso ao serviço de UIDProvider
        /// </summary>
        [ConfigurationProperty("uidproviderservice", IsRequired = false)]
        public UIDProviderServiceElement UIDProviderService
        {
            get { return (UIDProviderServiceElement)this["uidproviderservice"]; }
        }

        /// <summary>
        /// Obtém o elemento com as configurações da fila de mensagens.
        /// </summary>
        [ConfigurationProperty("messagingqueue", IsRequired = false)]
        public MessagingQueueElement MessagingQueue
        {
            get { return (MessagingQueueElement)this["messagingqueue"]; }
        }
    }
}
