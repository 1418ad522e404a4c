namespace Foundation.Specification.Extensions {
	using System;



	using System.Xml.XPath;

	using System.Xml.Schema;

	using System.Reflection;

	using Foundation.Core.DataType;

	using Foundation.Core.Utilities;

	using Foundation.Specification.Interfaces;

	using Foundation.Specification.RuleEngine.ConcreteRules;

	/// <summary>
	/// Classe estática de extensão para <see cref="Foundation.Core.DataType.XmlContent" />.
	/// </summary>
	public static class XmlContentPropertiesSpecificationExtensions {
		
		/// <summary>
		/// Estabelece uma regra de validação de schema xml.
		/// </summary>
		/// <param name="spec"><see cref="Foundation.Specification.Interfaces.IPropertySpecification<T, Foundation.Core.DataType.XmlContent>" /></param>
		/// <returns><see cref="Foundation.Specification.Interfaces.IPropertySpecification<T, Foundation.Core.DataType.XmlContent>" /></returns>
		public static IPropertySpecification<T, XmlContent> ObeysXmlSchema<T>(this IPropertySpecification<T, XmlContent> spec, XmlSchemaSet xmlSchemaSet) {
			// The message names xmlSchemaName, but the argument being checked is xmlSchemaSet.
			Contract.Requires<ArgumentNullException>(xmlSchemaSet != null, "O parâmetro xmlSchemaName não pode estar nulo.");
			var rule = new XmlValidationRule<T>(xmlSchemaSet);
			spec.AddRule(rule);
			return spec;
		}

		
		/// <summary>
		/// Estabelece uma regra de validação de schema xml.
		/// </summary>
		/// <param name="spec"><see cref="Foundation.Specification.Interfaces.IPropertySpecification<T, Foundation.Core.DataType.XmlContent>" /></param>
		/// <param name="resourceName">Nome do resource que contém o nome do arquivo de schema.</param>
		/// <returns><see cref="Foundation.Specification.Interfaces.IPropertySpecification<T, Foundation.Core.DataType.XmlContent>" /></returns>
		public static IPropertySpecification<T, XmlContent> ObeysXmlSchema<T>(this IPropertySpecification<T, XmlContent> spec, string resourceName) {
			// A null or empty resource name is rejected before any assembly lookup happens.
			Contract.Requires<ArgumentNullException>(!string.IsNullOrEmpty(resourceName), "O parâmetro resourceName não pode estar nulo.");
			// GetCallingAssembly resolves to the assembly calling this method, so the schema
			// resource has to be embedded in the caller's assembly; inlining of the caller can
			// change which assembly that is.
			var rule = new XmlValidationRule<T>(Assembly.GetCallingAssembly(), resourceName);
			spec.AddRule(rule);
			return spec;
		}
	}
}
