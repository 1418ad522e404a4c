/*
 * Splits a phrase into words, each a run of capitals followed by lowercase letters or digits.
 * ClienteID gives Cliente and ID, and HTTPServer stays one word. Characters outside any match,
 * such as a lowercase start, are dropped.
 */
namespace Foundation.Persistence.Conventions
{
    using System.Collections.Generic;
    using System.Linq;
    using System.Text.RegularExpressions;

    internal static class CompoundWordsSeparator
    {
        public static IEnumerable<string> SplitUsingPascalCaseSeparation(string phrase)
        {
            MatchCollection matches = _pascalCase.Matches(phrase);
            return matches.Cast<Match>().Select(m => m.Value);
        }

        private static Regex _pascalCase = new Regex("[A-Z]+[a-z0-9]*");
    }
}
