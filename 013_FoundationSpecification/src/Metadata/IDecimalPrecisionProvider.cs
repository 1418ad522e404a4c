namespace Foundation.Specification.Metadata
{
    /// <summary>
    /// Provider for decimal precision and scale.
    /// </summary>
    public interface IDecimalPrecisionProvider : IMetadataProvider
    {
        /// <summary>
        /// Retrieves the precision of the decimal rule.
        /// </summary>
        /// <returns>Decimal precision.</returns>
        byte GetPrecision();

        /// <summary>
        /// Retrieves the scale of the decimal rule.
        /// </summary>
        /// <returns>Decimal scale.</returns>
        byte GetScale();
    }
}
