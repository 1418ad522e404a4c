using System.Linq;
using System.Text.RegularExpressions;

namespace Torravo.DevReport.Manager
{
    /// <summary>
    /// Text helpers for the SQL literals that Database builds and for the values typed in masked fields.
    /// </summary>
    internal static class StringUtil
    {
        /// <summary>Doubles the single quotes, so the text can stand inside a '...' literal.</summary>
        public static string EscapeSQL(string value)
        {
            return value == null ? null : value.Replace("'", "''");
        }

        /// <summary>Undoes EscapeSQL.</summary>
        public static string UnEscapeSQL(string value)
        {
            return value == null ? null : value.Replace("''", "'");
        }

        /// <summary>Makes every line break CR LF (XML parsing leaves only LF), so the template text keeps its hash.</summary>
        public static string NormalizeLineBreaks(string value)
        {
            return value == null ? null : Regex.Replace(value, "\r\n|\r|\n", "\r\n");
        }

        /// <summary>Only the digits of a masked text: "01/02/2020" gives "01022020" and an empty mask "  /  /" gives "".</summary>
        public static string GetValueWithoutMask(string value)
        {
            return new string((value ?? string.Empty).Where(char.IsDigit).ToArray());
        }
    }
}
