namespace Foundation.Specification.Extensions {

	using System.Linq;

	using System.Collections.Generic;

	using Foundation.Specification.Summaries;

	using Foundation.Specification.RuleEngine;

	/// <summary>
	/// Classe estática de extensão para <see cref="Foundation.Specification.Summaries.IEntityValidationSummary" />.
	/// </summary>
	public static class EntityValidationSummaryExtensions {

		/// <summary>
		/// Retorna <see cref="Foundation.Specification.Summaries.IEntityValidationSummary" /> contendo somente <see cref="Foundation.Specification.Summaries.PropertyValidationSummary" /> com falhas.
		/// </summary>
		/// <param name="source">Instância da interface <see cref="Foundation.Specification.Summaries.IEntityValidationSummary" />.</param>
		/// <returns><see cref="Foundation.Specification.Summaries.IEntityValidationSummary" />.</returns>
		public static IEntityValidationSummary OnlyFailures(this IEntityValidationSummary source) {

			// Each failed property keeps only the rule outcomes that failed, carry a message and
			// have no nested details; properties that passed are dropped.
			var propertyValidationSummary = FilterPropertyFailures(source.PropertySummaries).ToList();

			// Class summaries are filtered lazily, so the source sequence is read again each time
			// the result is enumerated.
			var classValidationSummary = source.ClassSummaries.Where(x => x.Passed == false);

			// The overall Passed flag is copied from the source, not recomputed from the filtered
			// lists.
			return new EntityValidationSummary(source.Passed, propertyValidationSummary, classValidationSummary);
		}


		/// <summary>
		/// Retorna <see cref="System.Collections.Generic.IEnumerable<Foundation.Specification.Summaries.PropertyValidationSummary>" /> contendo somente <see cref="Foundation.Specification.Summaries.PropertyValidationSummary" /> com falhas.
		/// </summary>
		/// <param name="source">Instância da interface <see cref="System.Collections.Generic.IEnumerable<Foundation.Specification.Summaries.PropertyValidationSummary>" />.</param>
		/// <returns><see cref="System.Collections.Generic.IEnumerable<Foundation.Specification.Summaries.PropertyValidationSummary>" />.</returns>
		private static IEnumerable<PropertyValidationSummary> FilterPropertyFailures(IEnumerable<PropertyValidationSummary> source) {

			// Distinct relies on the outcome type's own equality, so identical outcomes are
			// removed only if that type overrides Equals.
			return source
				.Where(property => property.Passed == false)
				.Select(property => new { property, rules = property.FetchAllRules().ToList() })
				.Select(i => new { i.property, ruleOutcomes = i.rules.Where(x => x.Passed == false && string.IsNullOrEmpty(x.Message) == false && x.OutcomeDetails.Count == 0).Distinct().ToList() })
				.Select(i => new PropertyValidationSummary(i.property.PropertyName, false, i.ruleOutcomes));
		}
	}
}
