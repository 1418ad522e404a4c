/*
 * Metadata value giving the precision stored for a DateTime, in days or milliseconds. An unset
 * DateTimePrecision means Days, whose value is zero.
 */
namespace Foundation.Metadata.Entities.Specification
{
    public class DateTimePrecisionMetadata
    {
        public DateTimePrecision Precision { get; private set; }        

        public DateTimePrecisionMetadata(DateTimePrecision precision)
        {
            Precision = precision;
        }
    }
    public enum DateTimePrecision
    {
        Days = 0,
        Miliseconds = 1,
    }
}
