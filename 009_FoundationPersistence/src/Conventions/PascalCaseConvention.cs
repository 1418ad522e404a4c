/*
 * Puts the separator between the PascalCase words of a name. With '_', NomeCliente becomes
 * Nome_Cliente.
 */
namespace Foundation.Persistence.Conventions
{
    using System;
    using System.Linq;

    internal class PascalCaseConvention : IPersistenceNameConvention
    {
        private char _separator;

        public PascalCaseConvention(char separator)
        {
            _separator = separator;
        }

        public string Apply(string name)
        {
            var separatedWords = CompoundWordsSeparator.SplitUsingPascalCaseSeparation(name);
            // If the words do not cover every character, as in nomeCliente or an empty name, the
            // name is returned unchanged.
            if (separatedWords.Count() == 0 || (separatedWords.Sum(p => p.Length) < name.Length))
                return name;

            return String.Join(_separator.ToString(), separatedWords);
        }
    }
}
