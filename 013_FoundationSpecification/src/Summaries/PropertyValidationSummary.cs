using System;
using System.Collections.Generic;
using System.Linq;
using Foundation.Specification.RuleEngine;

namespace Foundation.Specification.Summaries
{
    /// <summary>
    /// Property validation summary.
    /// </summary>
    public class PropertyValidationSummary
    {
        /// <summary>
        /// Gets the name of the property that was validated.
        /// </summary>
        public String PropertyName { get; private set; }

        /// <summary>
        /// True caso todas as regras tenham sido validadas com sucesso para esta propriedade.
        /// </summary>
        public Boolean Passed { get; private set; }

        /// <summary>
        /// Lista contento todos os detalhes da validação de uma regra.
        /// </summary>
        /// <value>The rules details.</value>
        public IList<RuleOutcome> RulesDetails { get; private set; }

        /// <summary>
        /// Initializes a new instance of the <see cref="Foundation.Specification.Summaries.PropertyValidationSummary"/> class.
        /// </summary>
        /// <param name="propertyName">Property name.</param>
        /// <param name="passed">Passed.</param>
        /// <param name="rulesDetails">Rules details.</param>
        public PropertyValidationSummary(String propertyName, Boolean passed, IList<RuleOutcome> rulesDetails)
        {
            PropertyName = propertyName;
            // An empty RulesDetails with Passed false marks a property skipped because one of its
            // dependencies failed.
            Passed = passed;
            RulesDetails = rulesDetails;
        }

        /// <summary>
        /// Fetches all the rules details hierarchically.
        /// </summary>
        /// <returns>The all rules.</returns>
        public IList<RuleOutcome> FetchAllRules()
        {
            // Flattens nested outcomes, for example those of an XML or dictionary rule; Distinct
            // removes only duplicates that RuleOutcome equality treats as equal.
            return RulesDetails.SelectMany(x => x.FetchDetails()).Distinct().ToList();
        }
    }
}
