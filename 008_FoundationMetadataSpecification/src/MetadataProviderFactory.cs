/*
 * Builds per-property metadata definitions from a tree of rule metadata providers. Each public
 * method flattens the tree to the providers of one kind and returns null when there are none.
 * Otherwise it groups them by attribute type and keeps the largest value in each group. The result
 * maps each attribute type to its combined value under the property's name.
 */
using System.Collections.Generic;
using System.Linq;
using Foundation.Metadata.Entities;
using Foundation.Metadata.Entities.Specification;
using Foundation.Specification.Metadata;
using DecimalPrecisionMetadata = Foundation.Metadata.Entities.Specification.DecimalPrecisionMetadata;
using DateTimePrecisionMetadata = Foundation.Metadata.Entities.Specification.DateTimePrecisionMetadata;
using DateTimePrecision = Foundation.Metadata.Entities.Specification.DateTimePrecision;

namespace Foundation.Metadata.Specification
{
	public static class MetadataProviderFactory
	{
		public static MetadataDefinition GetDecimalPrecisionDefinition(string propertyName, IList<IRuleMetadataProvider> providers)
		{
			// ToList runs the lazy recursive search once, so the count check and the grouping use
			// the same materialized list.
			var providersList = GetProvidersAsList<IDecimalPrecisionProvider>(providers).ToList();
			if (providersList.Count == 0)
				return null;

			var providersGroupedByAttributeType = providersList.GroupBy(x => x.GetAttributeType());
			var metadataPerAttributeType = providersGroupedByAttributeType.ToDictionary(x => x.Key,				
				x => (object)new DecimalPrecisionMetadata(
					x.Max(y => y.GetPrecision()),
					x.Max(y => y.GetScale())));

			return new MetadataDefinition(propertyName, metadataPerAttributeType);
		}

		public static MetadataDefinition GetDateTimePrecisionDefinition(string propertyName, IList<IRuleMetadataProvider> providers)
		{
			var providersList = GetProvidersAsList<IDateTimePrecisionProvider>(providers).ToList();
			if (providersList.Count == 0)
				return null;

			var dateTimePrecisionRelation = new Dictionary<Foundation.Specification.Metadata.DateTimePrecision, Entities.Specification.DateTimePrecision>()
			{
				{Foundation.Specification.Metadata.DateTimePrecision.Days, Entities.Specification.DateTimePrecision.Days},
				{Foundation.Specification.Metadata.DateTimePrecision.Miliseconds, Entities.Specification.DateTimePrecision.Miliseconds}
			};

			var providersGroupedByAttributeType = providersList.GroupBy(x => x.GetAttributeType());
			var metadataPerAttributeType = providersGroupedByAttributeType.ToDictionary(x => x.Key,
				x => (object)new DateTimePrecisionMetadata(dateTimePrecisionRelation[x.Max(y => y.Precision)]));

			return new MetadataDefinition(propertyName, metadataPerAttributeType);
		}

		public static MetadataDefinition GetColumnSizeDefinitions(string propertyName, IList<IRuleMetadataProvider> providers)
		{
			var providersList = GetProvidersAsList<IColumnSizeProvider>(providers).ToList();
			if (providersList.Count == 0)
				return null;

			var providersGroupedByAttributeType = providersList.GroupBy(x => x.GetAttributeType());
			var metadataPerAttributeType = providersGroupedByAttributeType.ToDictionary(x => x.Key,
				x =>
				{
					var result = x.Max(y => y.GetColumnSize());
					// Sizes above 7999 are replaced by 8001. A maximum of 9000 or 8000 becomes
					// 8001, while 7999 stays as it is.
					result = result > 7999 ? 8001 : result;
					return (object)result;
				});

			return new MetadataDefinition(propertyName, metadataPerAttributeType);
		}

		/// <summary>
		/// Walks depth-first, yielding a matching provider before its InnerRules. It searches
		/// inside matching providers too, so nested matches are also returned.
		/// </summary>
		private static IEnumerable<T> GetProvidersAsList<T>(IEnumerable<IRuleMetadataProvider> providers) where T : IMetadataProvider
		{
			foreach (var provider in providers)
			{
				if (provider is T)
					yield return (T)provider;

				foreach (var innerProvider in GetProvidersAsList<T>(provider.InnerRules))
					yield return innerProvider;
			}
		}
	}
}
