/*
 * Plain data holder pairing a message with a code for class-level metadata.
 */
namespace Foundation.Specification.Metadata
{
	public class ClassSpecificationMetadata
	{
		public string Message { get; set; }

		public string Code { get; set; }
	}
}
