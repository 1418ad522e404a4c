using System.Collections.Generic;
using Foundation.Specification.Summaries;
using IXRORA.Dominio;

namespace IXRORA.Core
{
    public static class EntityValidationExtensions
    {
        /// <summary>
        /// The fluent form PeticionamentoSAJServico calls of EntityValidationHelper's conversion: one
        /// inconsistency of the lawsuit per failed rule.
        /// </summary>
        public static void EntityValidationToInconsistenciaIntegracao(this IEntityValidationSummary validacoes, Processo processo, IList<InconsistenciaIntegracaoSAJ> inconsistencias)
        {
            EntityValidationHelper.EntityValidationToInconsistenciaIntegracao(processo, validacoes, inconsistencias);
        }
    }
}
