namespace Foundation.Specification.Extensions {

    using Foundation.Specification.Interfaces;

    using Foundation.Specification.RuleEngine.ConcreteRules;

    /// <summary>
    /// Classe estática de extensão para <see cref="System.Int32" />.
    /// </summary>
    public static class IntPropertiesSpecificationExtensions {
        
		/// <summary>
		/// Estabelece uma regra de valor mínimo.
		/// </summary>
		/// <param name="spec"><see cref="Foundation.Specification.Interfaces.IPropertySpecification<T, System.Int32>" /></param>
		/// <param name="minValue">Menor valor permitido.</param>
		/// <returns><see cref="Foundation.Specification.Interfaces.IPropertySpecification<T, System.Int32>" /></returns>
		public static IPropertySpecification<T, int> Min<T>(this IPropertySpecification<T, int> spec, int minValue) {
			// Rules are appended to the same specification and it is returned, so calls can be
			// chained, as in Min(1).Max(10).
			var rule = new MinRule<T>(minValue);
			spec.AddRule(rule);
			return spec;
		}


		/// <summary>
		/// Estabelece uma regra de valor máximo.
		/// </summary>
		/// <param name="spec"><see cref="Foundation.Specification.Interfaces.IPropertySpecification<T, System.Int32>" /></param>
		/// <param name="maxValue">Maior valor permitido.</param>
		/// <returns><see cref="Foundation.Specification.Interfaces.IPropertySpecification<T, System.Int32>" /></returns>
		public static IPropertySpecification<T, int> Max<T>(this IPropertySpecification<T, int> spec, int maxValue) {
			var rule = new MaxRule<T>(maxValue);
			spec.AddRule(rule);
			return spec;
		}

		
		/// <summary>
		/// Estabelece uma regra usando valor mínimo e máximo.
		/// </summary>
		/// <param name="spec"><see cref="Foundation.Specification.Interfaces.IPropertySpecification<T, System.Int32>" /></param>
		/// <param name="minimumValue">Valor menor permitido.</param>
		/// <param name="maximumValue">Valor maior permitido.</param>
		/// <returns><see cref="Foundation.Specification.Interfaces.IPropertySpecification<T, System.Int32>" /></returns>
		public static IPropertySpecification<T, int> Range<T>(this IPropertySpecification<T, int> spec, int minimumValue, int maximumValue) {
			// The range bounds go to the rule as given; nothing here checks that the minimum is
			// not above the maximum.
			var rule = new RangeRule<T>(minimumValue, maximumValue);
			spec.AddRule(rule);
			return spec;
		}
    }
}
