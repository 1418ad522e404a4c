/*
 * Two name conventions: one cuts a name to a length limit, and one removes listed connecting words
 * from it.
 */
namespace Foundation.Persistence.Conventions
{
    using System.Collections.Generic;
    using System.Linq;

    internal class LimitOfCharactersConvention : IPersistenceNameConvention
    {
        private int _limit;
        private char _trimCharacter;

        public LimitOfCharactersConvention(int limit, char trimCharacter)
        {
            _limit = limit;
            _trimCharacter = trimCharacter;
        }

        public string Apply(string name)
        {
            int i = name.Length > _limit ? _limit : name.Length;
            // After the cut, a trailing trim character is removed. With limit 6 and '_', NM_CL_ABC
            // is cut to NM_CL_ and then becomes NM_CL. A negative limit makes Substring throw.
            return name.Substring(0, i).TrimEnd(_trimCharacter);
        }
    }

    internal class ExceptionWordsConvention : IPersistenceNameConvention
    {
        public static IEnumerable<string> _prepositions = new[] { "De", "Do", "Da", "Das", "Dos", "Com" };

        public string Apply(string name)
        {
            var words = CompoundWordsSeparator.SplitUsingPascalCaseSeparation(name);
            if (words.Count() == 0)
                return name;

            // Except removes the listed words and also repeated words, and only the matched words
            // are rejoined. NomeDoCliente becomes NomeCliente.
            return string.Join("", words.Except(_prepositions));
        }
    }
}
