namespace Foundation.Persistence
{
    using System;

    /// <summary>
    /// Exceção lançada quando ocorre erro no processamento
    /// de uma expressão FETCH.
    /// </summary>
    [Serializable]
    public class FetchingException : InvalidOperationException
    {
        private string _message;

        /// <summary>
        /// Construtor.
        /// </summary>
        /// <param name="entityType">Tipo da entidade cuja estratégia de fetch não pode ser recuperada.</param>
        /// <param name="propertyType">Tipo da propriedade cuja estratégia de fetch não pode ser recuperada.</param>
        /// <param name="message">Mensagem de detalhamento do problema.</param>
        public FetchingException(Type entityType, Type propertyType, string message)
        {
            // An empty or null detail is left as is, so the message ends in ". ." with nothing
            // between.
            if (!string.IsNullOrEmpty(message))
            {
                message = string.Format("{0}{1}", "Detalhes: ", message);
            }

            // FullName is read without a null check, so a null type here throws while building the
            // exception.
            _message = string.Format("Não foi possível definir uma estratégia de fetch de entidades do tipo {0} para uma propriedade do tipo {1}. {2}.", entityType.FullName, propertyType.FullName, message);
        }

        /// <summary>
        /// Construtor.
        /// </summary>
        /// <param name="entityType">Tipo da entidade cuja estratégia de fetch não pode ser recuperada.</param>
        /// <param name="message">Mensagem de detalhamento do problema.</param>
        public FetchingException(Type entityType, string message)
        {
            // Same prefixing rule as the two-type constructor.
            if (!string.IsNullOrEmpty(message))
            {
                message = string.Format("{0}{1}", "Detalhes: ", message);
            }

            _message = string.Format("Não foi possível definir uma estratégia de fetch de entidades do tipo {0}. {1}.", entityType.FullName, message);
        }

        /// <summary>
        /// Mensagem de erro.
        /// </summary>
        public override string Message
        {
            // Message is overridden because no text is passed to the base constructor; the
            // formatted text lives only in _message.
            get
            {
                return _message;
            }
        }
    }
}
