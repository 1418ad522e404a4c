/*
 * String helpers for Latin-1 byte streams, ASCII alphanumeric filtering and end-exclusive
 * substrings.
 */
using System.IO;
using System.Text;
using System.Text.RegularExpressions;

namespace IXRORA.Core
{
    public static class StringExtensions
    {
        public static Stream GetStream(this string text)
        {
            // Characters outside ISO-8859-1 become '?' in the bytes.
            return new MemoryStream(Encoding.GetEncoding("ISO-8859-1").GetBytes(text));
        }

        public static string RemoveSpecialCharacters(this string text)
        {           
            // For example, "123.456-78" becomes "12345678". Accented letters are dropped as well.
            return Regex.Replace(text, "[^a-zA-Z0-9]+", "", RegexOptions.Compiled);
        }


        public static string PSubstring(this string str, int startPosition, int endPosition)
        {
            // endPosition is exclusive, so PSubstring(8, 19) returns the 11 characters at indexes
            // 8 to 18.
            return str.Substring(startPosition, endPosition - startPosition);
        }
    }
}
