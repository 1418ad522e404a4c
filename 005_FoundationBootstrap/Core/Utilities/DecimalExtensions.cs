using System;

namespace Foundation.Core.Utilities
{
    /// <summary>
    /// Precision and scale of a value as a database numeric(precision, scale) column counts them:
    /// trailing zeros after the point do not count.
    /// </summary>
    public static class DecimalExtensions
    {
        public static int GetPrecision(this decimal value)
        {
            decimal integral = Math.Truncate(Math.Abs(value));
            int integralDigits = integral == 0 ? 0 : integral.ToString("0", System.Globalization.CultureInfo.InvariantCulture).Length;
            return integralDigits + value.GetScale();
        }

        public static int GetScale(this decimal value)
        {
            // Dividing by 1 with many zeros drops the trailing zeros of the stored scale.
            decimal normalized = value / 1.000000000000000000000000000000000m;
            return (decimal.GetBits(normalized)[3] >> 16) & 0xFF;
        }
    }
}
