namespace Foundation.Specification.Metadata
{
    /// <summary>
    /// Defines interface for string column size providers.
    /// </summary>
    public interface IColumnSizeProvider : IMetadataProvider
    {
        /// <summary>
        /// Retrieves the size of the string column.
        /// </summary>
        /// <returns>Column size.</returns>
        int GetColumnSize();
    }
}
