using Foundation.Specification.Summaries;
using System.Linq;
namespace Foundation.Specification.Helpers
{
	///<summary>
	/// This static class is used to create a single EntityValidationSummary from many
	/// different entity validation summaries.
	///</summary>
	public static class ValidationSummaryHelper
	{
		///<summary>
		///	Merges the given summaries into one: it passes only if all of them passed,
		/// property summaries are grouped by property name and class summaries are combined.
		///</summary>
		public static IEntityValidationSummary Group(params IEntityValidationSummary[] summaries)
		{
			// True when no summary failed, including for an empty array.
			bool overAllSummary =
				(from x in summaries
				 where x.Passed == false
				 select x).Count() == 0;

			// Summaries for the same property name from different levels merge into one entry
			// whose rule outcomes are concatenated; it passes only if every contributing summary
			// passed.
			var properties =
				(from x in summaries
				 from p in x.PropertySummaries
				 group p by p.PropertyName into g
				 select new { keyValue = g, property = g.Key } into pg

				 let ruleOutcomes =
					 (from i in pg.keyValue
					  from c in i.RulesDetails
					  select c).ToList()

				 let overAll =
					 (from x in pg.keyValue
					  where x.Passed == false
					  select x).Count() == 0

				 select new { pg, ruleOutcomes, overAll }).Select(x => new PropertyValidationSummary(x.pg.property, x.overAll, x.ruleOutcomes));

			// Properties and class summaries are deferred LINQ queries, evaluated when read rather
			// than here.
			return new EntityValidationSummary(overAllSummary, properties, (from x in summaries from c in x.ClassSummaries select c) );
		}
	}
}
