namespace Foundation.Specification.Extensions {

    using System.Collections.Generic;

    using Foundation.Specification.Interfaces;

    using Foundation.Specification.RuleEngine.ConcreteRules;

    /// <summary>
    /// Classe estática de extensão para especificações de propriedades de qualquer tipo.
    /// </summary>
    public static class GenericPropertiesSpecificationExtensions {
        
		/// <summary>
		/// Estabelece uma regra para valores genéricos que serão comparados com a lista informada na expressão.
		/// </summary>
		/// <param name="spec">Interface <see cref="Foundation.Specification.Interfaces.IPropertySpecification<T, TReturn>" /> da propriedade que terá esta regra aplicada sobre ela.</param>
		/// <param name="allowedValues">Lista contendo valores considerados válidos.</param>
		/// <returns><see cref="Foundation.Specification.Interfaces.IPropertySpecification<T, TReturn>" /></returns>
		public static IPropertySpecification<T, TReturn> ValidValues<T, TReturn>(this IPropertySpecification<T, TReturn> spec, IEnumerable<TReturn> allowedValues) {
			// The allowed values are handed to the rule as a sequence; a lazy query would be
			// evaluated by the rule, not here.
			var rule = new ValidValuesRule<T, TReturn>(allowedValues);
			spec.AddRule(rule);
			return spec;
		}
    }
}
