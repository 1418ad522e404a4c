/*
 * Carries one property's name, required flag and rule metadata, as GetPropertyMetadata in the
 * property handler fills them.
 */
using System.Collections.Generic;

namespace Foundation.Specification.Metadata
{
	public class PropertySpecificationMetadata
	{
		public string PropertyName { get; set; }

		public bool Required { get; set; }

		public IList<IRuleMetadataProvider> MetadataTree { get; set; }
	}
}
