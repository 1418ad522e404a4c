namespace Foundation.Specification.Metadata
{
    /// <summary>
    /// Base interface for metadata providers.
    /// </summary>
    public interface IMetadataProvider
    {
        /// <summary>
        /// Retrieves the rule type.
        /// </summary>
        /// <returns>Attribute type.</returns>
        string GetAttributeType();
    }
}
