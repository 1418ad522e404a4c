namespace Foundation.Configuration
{
    /// <summary>
    /// Classe que representa as configurações de mensageria.
    /// </summary>
    public interface IMessagingQueueConfiguration
    {
        /// <summary>
        /// Nome da fila.
        /// </summary>
        string QueueName { get; }

        /// <summary>
        /// Nome da máquina da fila servidora.
        /// </summary>
        string HostName { get; }

        /// <summary>
        /// Tipo de protocolo que será utilizado para a comunicação com a fila.
        /// </summary>
        string TransportType { get; }

        /// <summary>
        /// Domínio ao qual a fila pertence.
        /// </summary>
        string Domain { get; }

        /// <summary>
        /// Usado na chamada do construtor do MessageQueue para comunicação assíncrona.
        /// </summary>
        bool Multicast { get; }

        /// <summary>
        /// Usuário de acesso à fila;
        /// </summary>
        string User { get; }

        /// <summary>
        /// Senha de acesso à fila.
        /// </summary>
        string Password { get; }
    }
}
