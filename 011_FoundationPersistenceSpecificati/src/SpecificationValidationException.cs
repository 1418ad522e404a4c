using System;

using Foundation.Persistence.Exceptions;
using Foundation.Specification.Summaries;

namespace Foundation.Persistence.Specification
{
    /// <summary>
    /// Representa erros inesperados de validação de uma entidade.
    /// </summary>
    [Serializable]
    public class SpecificationValidationException : ValidationException 
    {
        /// <summary>
        /// Construtor padrão.
        /// </summary>
        /// <param name="message">Mensagem de erro.</param>
        public SpecificationValidationException(string message) : base(message) { }

        /// <summary>
        /// Construtor para criar uma exceção com a mensagem e o sumário de validação.
        /// </summary>
        /// <param name="message">Mensagem de erro.</param>
        /// <param name="validationSummary">Sumário de validação.</param>
        public SpecificationValidationException(string message, IEntityValidationSummary validationSummary)
            : base(message)
        {
            // The summary is kept so handlers can read the per-property and per-class results
            // without parsing the message. With the one-argument constructor it stays null.
            this.ValidationSummary = validationSummary;
        }

        /// <summary>
        /// Sumário de validação da entidade que gerou a exceção.
        /// </summary>
        public IEntityValidationSummary ValidationSummary { get; set; }
    }
}
