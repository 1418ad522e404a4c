/*
 * Reduces a name to plain word characters. First each accented letter in the table is replaced by
 * its base letter in the same case. Then only regex \w characters are kept. For example, Descrição
 * do Item becomes DescricaodoItem.
 */
namespace Foundation.Persistence.Conventions
{
    using System.Collections.Generic;
    using System.Linq;
    using System.Text.RegularExpressions;

    internal class SpecialCharactersConvention : IPersistenceNameConvention
    {
        private static Dictionary<string, string> _specialCharacters = new Dictionary<string, string>()
        {
            { "çÇ", "c" },
            { "ãáàÃÁÀ", "a" },
            { "éèÉÈêÊ", "e" },
            { "õôóòÕÔÓÒ", "o" },
            { "íìÍÌ", "i" },
            { "ÚúüÜ", "u" },
            { "ñÑ", "n" }
        };

        /// <summary>
        /// Static fields are initialized in textual order, so the table has to be declared above
        /// this line, or Keys would be read from null.
        /// </summary>
        private static string replacePattern = "[" + string.Join("", _specialCharacters.Keys) + "]";

        public string Apply(string name)
        {
            string cleanPhrase = Regex.Replace(name, replacePattern, ReplaceMatchSpecialCharacter);
            // In .NET, \w also matches underscores and accented letters that are not in the table,
            // so those are kept.
            MatchCollection letters = Regex.Matches(cleanPhrase, @"\w");
            return string.Join("", letters.Cast<Match>().Select(m => m.Value));
        }

        /// <summary>
        /// Finds the table entry whose key contains the matched letter and returns its base letter,
        /// uppercased when the match is uppercase, so Ç becomes C.
        /// </summary>
        private string ReplaceMatchSpecialCharacter(Match match)
        {
            foreach (string key in _specialCharacters.Keys)
            {
                if (key.Contains(match.Value))
                {
                    return char.IsUpper(match.Value[0])
                         ? _specialCharacters[key].ToUpper()
                         : _specialCharacters[key];
                }
            }

            return match.Value;
        }
    }
}
