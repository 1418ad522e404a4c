namespace Foundation.Specification.Metadata
{
    /// <summary>
    /// Defines interface for DateTime precision providers.
    /// </summary>
    public interface IDateTimePrecisionProvider : IMetadataProvider
    {
        /// <summary>
        /// Retrieves the precision.
        /// </summary>
        DateTimePrecision Precision { get; }
    }

    /// <summary>
    /// Contains DateTime rule precision information.
    /// </summary>
    public enum DateTimePrecision
    {
        /// <summary>
        /// Only date part should be used (fixed to day precision).
        /// </summary>
        Days,

        /// <summary>
        /// Full precision.
        /// </summary>
        Miliseconds
    }
}
