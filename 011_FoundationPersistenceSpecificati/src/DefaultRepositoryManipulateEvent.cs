/*
 * Checks each entity manipulated through a repository session against the specification for its
 * runtime type, with the operation as the validation context. On failure it throws
 * SpecificationValidationException carrying the full summary. The message joins the entity type
 * name, the failed class-level messages and, per property, the first failing rule's message. Each
 * item starts with "\r\t", and a blank message becomes "Valor inválido.".
 */
using System.Collections.Generic;
using System.Linq;
using System.Text;

using Foundation.Specification;
using Foundation.Specification.Summaries;

namespace Foundation.Persistence.Specification
{
    /// <summary>
    /// Evento padrão de manipulação de repositório com especificação de entidades.
    /// </summary>
    internal class DefaultRepositoryManipulateEvent : IRepositoryManipulateEvent
    {
        #region IRepositoryManipulateEvent Members

        /// <summary>
        /// Chamado quando uma entidade sofrer alguma manipulação atravéz do repositório.
        /// </summary>
        /// <typeparam name="T">Tipo da entidade a ser manipulada.</typeparam>
        /// <param name="operation">Operação que está ocorrendo</param>
        /// <param name="entity">Entidade que será manipulada.</param>
        public void OnManipulate<T>(OperationType operation, T entity)
        {
            // Uses the runtime type, not T, so a derived entity is checked against its own
            // specification.
            var spec = new SpecificationTyped(entity.GetType());

            // The operation is passed by its enum member name.
            var result = spec.Validate(entity, operation.ToString());

            if (!result.Passed)
            {
                var errors = string.Format("{0} - A entidade não satisfaz a especificação: {1} \r\n {2}", entity.GetType().Name,
                    this.GetErrorsDescription(result.ClassSummaries),
                    this.GetErrorsDescription(result.PropertySummaries));

                // The summary travels with the exception so callers can inspect individual
                // property results, not just the text.
                throw new SpecificationValidationException(errors, result);
            }
        }

        #endregion

        private object GetErrorsDescription(IEnumerable<ClassValidationSummary> classSumaries)
        {
            var sb = new StringBuilder();

            foreach (var classSumary in classSumaries)
            {
                // Passed class summaries add nothing, so an all-passing list yields an empty
                // string.
                if (!classSumary.Passed)
                {
                    sb.Append("\r\t");

                    sb.Append(string.IsNullOrWhiteSpace(classSumary.Message) ? "Valor inválido." : classSumary.Message);
                }
            }

            return sb.ToString();
        }

        private string GetErrorsDescription(IEnumerable<PropertyValidationSummary> propertiesSummaries)
        {
            var sb = new StringBuilder();

            foreach (var propertySummary in propertiesSummaries)
            {
                // Only the first failing rule of each property is reported; later failures on the
                // same property are left out of the message.
                var ruleDetails = propertySummary.RulesDetails.FirstOrDefault(x => !x.Passed);

                if (ruleDetails != null)
                {
                    sb.Append("\r\t");
                    sb.AppendFormat("{0}: ", propertySummary.PropertyName);

                    var message = string.IsNullOrWhiteSpace(ruleDetails.Message) ? "Valor inválido." : ruleDetails.Message;

                    sb.Append(message);
                }
            }

            return sb.ToString();
        }
    }
}
