/*
 * Formats decimals with pt-BR conventions, either as fixed two-decimal strings or as zero-padded
 * or masked CPF/CNPJ numbers.
 */
using System.Globalization;

namespace IXRORA.Core
{
    public static class DecimalExtension
    {
        private static CultureInfo CULTURE = new CultureInfo("pt-BR");

        public static string ConverterParaStringSemFormatacao(this decimal valor)
        {
            // For example, 1234.5 becomes "1234,50" and then "123450", the value in hundredths
            // with no separator.
            return valor.ToString("0.00", CULTURE).Replace(",", string.Empty);
        }

        public static string ConverterParaStringComSeparadorDecimal(this decimal valor)
        {
            return valor.ToString("0.00", CULTURE);
        }

        public static string ConverterParaStringCpfCnpj(this decimal valor, char naturezaJuridica)
        {
            var str = valor.ToString("0", CULTURE).Replace(",", string.Empty);

            // 'F' means 11 digits and anything else 14. For example, 1234567890 with 'F' gives
            // "01234567890".
            var totalEsperado = naturezaJuridica == 'F' ? 11 : 14;

            return str.PadLeft(totalEsperado, '0');
        }

        public static string ConverterCpfCnpjParaStringFormatado(this decimal valor, char naturezaJuridica)
        {
            // For example, 12345678901 gives "123.456.789-01". Other natures use the 14-digit
            // mask, so 12345678000195 gives "12.345.678/0001-95".
            if (naturezaJuridica == 'F')
                return string.Format("{0:000\\.000\\.000-00}", valor);

            return string.Format("{0:00\\.000\\.000\\/0000\\-00}", valor);
        }


    }
}
