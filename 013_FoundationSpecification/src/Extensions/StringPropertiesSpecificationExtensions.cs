namespace Foundation.Specification.Extensions {

    using Foundation.Specification.Interfaces;

    using Foundation.Specification.RuleEngine.ConcreteRules;

    /// <summary>
    /// Classe estática de extensão para <see cref="System.String" />.
    /// </summary>
    public static class StringPropertiesSpecificationExtensions {
        
		/// <summary>
		/// Estabelece uma regra para string diferente de nula ou string vazia.
		/// </summary>
		/// <param name="spec"><see cref="Foundation.Specification.Interfaces.IPropertySpecification<T, System.String>" /></param>
		/// <returns><see cref="Foundation.Specification.Interfaces.IPropertySpecification<T, System.String>" /></returns>
		public static IPropertySpecification<T, string> NotNullOrEmpty<T>(this IPropertySpecification<T, string> spec) {
			// Required is also applied, so the property is marked required in metadata besides
			// getting the emptiness rule.
			var rule = new NotNullOrEmptyRule<T>();
			spec.AddRule(rule);
			return spec.Required();
		}


		/// <summary>
		/// Estabelece uma regra para string diferente de nula, string vazia ou string contendo apenas caracteres em branco.
		/// </summary>
		/// <param name="spec"><see cref="Foundation.Specification.Interfaces.IPropertySpecification<T, System.String>" /></param>
		/// <returns><see cref="Foundation.Specification.Interfaces.IPropertySpecification<T, System.String>" /></returns>
		public static IPropertySpecification<T, string> NotNullOrWhiteSpace<T>(this IPropertySpecification<T, string> spec) {
			// Like NotNullOrEmpty, this adds the rule and then marks the property required;
			// whitespace-only text also fails.
			var rule = new NotNullOrWhiteSpaceRule<T>();
			spec.AddRule(rule);
			return spec.Required();
		}
		
		
		/// <summary>
		/// Estabelece uma regra de intervalo mínimo e máximo do tamanho da string.
		/// </summary>
		/// <param name="spec"><see cref="Foundation.Specification.Interfaces.IPropertySpecification<T, System.String>" /></param>
		/// <param name="minLength">Tamanho mínimo permitido.</param>
		/// <param name="maxLength">Tamanho máximo permitido.</param>
		/// <returns><see cref="Foundation.Specification.Interfaces.IPropertySpecification<T, System.String>" /></returns>
		public static IPropertySpecification<T, string> Length<T>(this IPropertySpecification<T, string> spec, int minLength, int maxLength) {
			// Both bounds pass straight to the rule; their order and sign are not checked here.
			var rule = new LengthRule<T>(minLength, maxLength);
			spec.AddRule(rule);
			return spec;
		}
		

		/// <summary>
		/// Estabelece uma regra para indicar o início da string. Comparações entre letras maiúsculas e minúsculas não são consideradas.
		/// </summary>
		/// <param name="spec"><see cref="Foundation.Specification.Interfaces.IPropertySpecification<T, System.String>" /></param>
		/// <param name="expectedStart">Conteúdo esperado no início da string.</param>
		/// <returns><see cref="Foundation.Specification.Interfaces.IPropertySpecification<T, System.String>" /></returns>
		public static IPropertySpecification<T, string> StartsWith<T>(this IPropertySpecification<T, string> spec, string expectedStart) {
			// The ignoreCase argument is false here, so the comparison takes letter case into
			// account despite the summary above.
			return spec.StartsWith(expectedStart, false);
		}


		/// <summary>
		/// Estabelece uma regra para indicar o início da string.
		/// </summary>
		/// <param name="spec"><see cref="Foundation.Specification.Interfaces.IPropertySpecification<T, System.String>" /></param>
		/// <param name="expectedStart">Conteúdo esperado no início da string.</param>
		/// <param name="ignoreCase">Indica se comparações levarão ou não em consideração letras maiúsculas e minúsculas.</param>
		/// <returns><see cref="Foundation.Specification.Interfaces.IPropertySpecification<T, System.String>" /></returns>
		public static IPropertySpecification<T, string> StartsWith<T>(this IPropertySpecification<T, string> spec, string expectedStart, bool ignoreCase) {
			// Each call adds a new rule, so two StartsWith calls on one property both have to
			// pass.
			var rule = new StartsWithRule<T>(expectedStart, ignoreCase);
			spec.AddRule(rule);
			return spec;
        }


		/// <summary>
		/// Estabelece uma regra para indicar o fim da string. Comparações entre letras maiúsculas e minúsculas não são consideradas.
		/// </summary>
		/// <param name="spec"><see cref="Foundation.Specification.Interfaces.IPropertySpecification<T, System.String>" /></param>
		/// <param name="expectedEnd">Conteúdo esperado no fim da string.</param>
		/// <returns><see cref="Foundation.Specification.Interfaces.IPropertySpecification<T, System.String>" /></returns>
		public static IPropertySpecification<T, string> EndsWith<T>(this IPropertySpecification<T, string> spec, string expectedEnd) {
			// As with StartsWith, false is passed for ignoreCase, so this overload compares with
			// letter case.
			return spec.EndsWith(expectedEnd, false);
		}


		/// <summary>
		/// Estabelece uma regra para indicar o fim da string.
		/// </summary>
		/// <param name="spec"><see cref="Foundation.Specification.Interfaces.IPropertySpecification<T, System.String>" /></param>
		/// <param name="expectedEnd">Conteúdo esperado no fim da string.</param>
		/// <param name="ignoreCase">Indica se comparações levarão ou não em consideração letras maiúsculas e minúsculas.</param>
		/// <returns><see cref="Foundation.Specification.Interfaces.IPropertySpecification<T, System.String>" /></returns>
		public static IPropertySpecification<T, string> EndsWith<T>(this IPropertySpecification<T, string> spec, string expectedEnd, bool ignoreCase) {
			// The expected suffix and case flag go to the rule unchanged; an empty or null suffix
			// is not rejected here.
			var rule = new EndsWithRule<T>(expectedEnd, ignoreCase);
			spec.AddRule(rule);
			return spec;
		}


		/// <summary>
		/// Estabelece uma regra para indicar uma string contida na string atual. Comparações entre letras maiúsculas e minúsculas não são consideradas.
		/// </summary>
		/// <param name="spec"><see cref="Foundation.Specification.Interfaces.IPropertySpecification<T, System.String>" /></param>
		/// <param name="expectedContent">Conteúdo esperado na string.</param>
		/// <returns>IPropertySpecification<T, System.String></returns>
		public static IPropertySpecification<T, string> Contains<T>(this IPropertySpecification<T, string> spec, string expectedContent) {
			// False is passed for ignoreCase, so this overload is case sensitive despite the
			// summary above.
			return spec.Contains(expectedContent, false);
		}


		/// <summary>
		/// Estabelece uma regra para indicar uma string contida na string atual.
		/// </summary>
		/// <param name="spec"><see cref="Foundation.Specification.Interfaces.IPropertySpecification<T, System.String>" /></param>
		/// <param name="expectedContent">Conteúdo esperado na string.</param>
		/// <param name="ignoreCase">Indica se comparações levarão ou não em consideração letras maiúsculas e minúsculas.</param>
		/// <returns><see cref="Foundation.Specification.Interfaces.IPropertySpecification<T, System.String>" /></returns>
		public static IPropertySpecification<T, string> Contains<T>(this IPropertySpecification<T, string> spec, string expectedContent, bool ignoreCase) {
			// Repeated Contains calls accumulate, each requiring its own fragment to be present.
			var rule = new ContainsRule<T>(expectedContent, ignoreCase);
			spec.AddRule(rule);
			return spec;
		}


		/// <summary>
		/// Estabelece uma regra para strings que contenham números inteiros.
		/// </summary>
		/// <param name="spec"><see cref="Foundation.Specification.Interfaces.IPropertySpecification<T, System.String>" /></param>
		/// <returns><see cref="Foundation.Specification.Interfaces.IPropertySpecification<T, System.String>" /></returns>
		public static IPropertySpecification<T, string> IsInteger<T>(this IPropertySpecification<T, string> spec) {
			// This rule checks the text form of a value; the property itself stays a string.
			var rule = new IsIntegerRule<T>();
			spec.AddRule(rule);
			return spec;
		}


		/// <summary>
		/// Estabelece uma regra para strings que contenham apenas letras.
		/// </summary>
		/// <param name="spec"><see cref="Foundation.Specification.Interfaces.IPropertySpecification<T, System.String>" /></param>
		/// <returns><see cref="Foundation.Specification.Interfaces.IPropertySpecification<T, System.String>" /></returns>
		public static IPropertySpecification<T, string> OnlyText<T>(this IPropertySpecification<T, string> spec) {
			// Only the rule is added; null or empty text is not made required, so chain
			// NotNullOrEmpty when a value is mandatory.
			var rule = new OnlyTextRule<T>();
			spec.AddRule(rule);
			return spec;
		}


		/// <summary>
		/// Estabelece uma regra para strings que contenham valores decimais.
		/// </summary>
		/// <param name="spec"><see cref="Foundation.Specification.Interfaces.IPropertySpecification<T, System.String>" /></param>
		/// <returns><see cref="Foundation.Specification.Interfaces.IPropertySpecification<T, System.String>" /></returns>
		public static IPropertySpecification<T, string> IsDecimal<T>(this IPropertySpecification<T, string> spec) {
			// Parsing details such as culture belong to the rule, not to this method.
			var rule = new IsDecimalRule<T>();
			spec.AddRule(rule);
			return spec;
		}
    }
}
