/*
 * Groups class-level and property-level metadata lists; the constructor creates both empty so
 * callers can add without null checks, and only this assembly can replace them.
 */
using System.Collections.Generic;

namespace Foundation.Specification.Metadata
{
	public class SpecificationMetadata
	{
		public List<ClassSpecificationMetadata> ClassMetadata
		{
			get; internal set;
		}

		public List<PropertySpecificationMetadata> PropertyMetadata
		{
			get; internal set;
		}

		public SpecificationMetadata()
		{
			ClassMetadata = new List<ClassSpecificationMetadata>();
			PropertyMetadata = new List<PropertySpecificationMetadata>();
		}
	}
}
