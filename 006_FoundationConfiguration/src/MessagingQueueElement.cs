using System;
using System.Configuration;

namespace Foundation.Configuration
{
    /// <summary>
    /// Classe que representa as configurações de mensageria.
    /// </summary>
    public class MessagingQueueElement : ConfigurationElement, IMessagingQueueConfiguration
    {
        /// <summary>
        /// Nome da fila.
        /// </summary>
        [ConfigurationProperty("queueName", IsRequired = false)]
        public string QueueName
        {
            // Optional attribute; when it is absent the framework default for a string is
            // returned.
            get { return (string)this["queueName"]; }
        }

        /// <summary>
        /// Tipo de protocolo que será utilizado para a comunicação com a fila.
        /// </summary>
        [ConfigurationProperty("transportType", IsRequired = false)]
        public string TransportType
        {
            get { return (string)this["transportType"]; }
        }

        /// <summary>
        /// Domínio ao qual a fila pertence.
        /// </summary>
        [ConfigurationProperty("domain", IsRequired = false)]
        public string Domain
        {
            get { return (string)this["domain"]; }
        }

        /// <summary>
        /// Usado na chamada do construtor do MessageQueue para comunicação assíncrona.
        /// </summary>
        [ConfigurationProperty("multicast", IsRequired = false)]
        public bool Multicast
        {
            // The unboxing cast needs a bool default; when the attribute is absent the framework
            // supplies false.
            get { return (bool)this["multicast"]; }
        }

        /// <summary>
        /// Nome da máquina da fila servidora.
        /// </summary>
        [ConfigurationProperty("hostName", IsRequired = false)]
        public string HostName
        {
            get { return (string)this["hostName"]; }
        }

        /// <summary>
        /// Usuário de acesso à fila.
        /// </summary>
        [ConfigurationProperty("user", IsRequired = false)]
        public string User
        {
            // Convert.ToString is used for the attribute value, so a missing user still goes
            // through the same conversion path as a present one.
            get { return Convert.ToString(this["user"]); }
        }

        /// <summary>
        /// Senha de acesso à fila.
        /// </summary>
        [ConfigurationProperty("password", IsRequired = false)]
        public string Password
        {
            // The password is read as plain text from the configuration file.
            get { return Convert.ToString(this["password"]); }
        }
    }
}
