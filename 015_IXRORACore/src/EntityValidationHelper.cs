/*
 * Converts a failed validation summary into integration inconsistency records for one Processo and
 * appends them to the caller's list.
 */
using System.Collections.Generic;
using IXRORA.Dominio;
using Foundation.Specification;
using Foundation.Specification.Summaries;
using System.Collections;
using Foundation.Specification.RuleEngine;
using Foundation.Specification.Extensions;

namespace IXRORA.Core
{
    public class EntityValidationHelper
    {
        public static void EntityValidationToInconsistenciaIntegracao(Processo processo, IEntityValidationSummary validacoes, IList<InconsistenciaIntegracaoSAJ> inconsistencias)
        {
            // A passing summary adds nothing and leaves the list untouched.
            if (validacoes.Passed)
                return;

            // Each rule outcome of each property summary becomes one InconsistenciaIntegracaoSAJ
            // carrying its message. Existing entries are kept and nothing is deduplicated.
            var validacoesPropriedades = validacoes.OnlyFailures().PropertySummaries;

            foreach (var validacaoPropriedade in validacoesPropriedades)
            {
                foreach (RuleOutcome mensagem in validacaoPropriedade.RulesDetails)
                {
                    var inconsistenciaIntegracao = new InconsistenciaIntegracaoSAJ { Mensagem = mensagem.Message, Processo = processo };
                    inconsistencias.Add(inconsistenciaIntegracao);
                }
            }
        }
        
    }
}
