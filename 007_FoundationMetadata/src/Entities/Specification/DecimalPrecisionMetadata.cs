/*
 * Metadata value holding a decimal's precision and scale, each a byte from 0 to 255, with no check
 * between the two.
 */
namespace Foundation.Metadata.Entities.Specification
{
    public class DecimalPrecisionMetadata
    {
        public byte Precision { get; set; }
        public byte Scale { get; set; }

        public DecimalPrecisionMetadata(byte precision, byte scale)
        {
            Precision = precision;
            Scale = scale;
        }
    }
}
