/*
 * Builds a column name for one property of a named entity. A column of a reserved type (Boolean,
 * DateTime or their nullables) always gets that type's prefix. For any other type, a leading
 * reserved word in the name is replaced by its two-letter abbreviation. The word and type tables
 * and the regex are built once and shared by every instance, while each instance carries one
 * column's entity name, type and separator.
 */
namespace Foundation.Persistence.Conventions
{
    using System;
    using System.Collections.Generic;
    using System.Text.RegularExpressions;

    internal class ColumnNameConvention : IPersistenceNameConvention
    {
        private static readonly Regex Regex;
        private static readonly Dictionary<string, string> ReservedWords;
        private static readonly Dictionary<Type, string> ReservedTypes;

        private readonly string _entityName;
        private readonly Type _columnType;
        private readonly char _prefixSeparator;

        static ColumnNameConvention()
        {
            ReservedWords = new Dictionary<string, string>
            {
                { "Data", "Dt" },
                { "Codigo", "Cd" },
                { "ChaveCombinada", "Ch" },
                { "Conteudo", "Ct" },
                { "DescricaoAbreviada", "Da" },
                { "Descricao", "Ds" },
                { "DigitoVerificador", "Dv" },
                { "NomeAbreviado", "Na" },
                { "Nome", "Nm" },
                { "Quantidade", "Qt" },
                { "Tamanho", "Tm" },
                { "Tipo", "Tp" },
                { "Valor", "Vl" },
                { "Hora", "Hr" },
                { "Indicador", "In" },
                { "Numero", "Nr" },
                { "Percentual", "Pc" },
                { "Sigla", "Sg" },
                { "Senha", "Sn" },
                { "Sequencia", "Sq" },
                { "Flag", "Fl" }
            };

            // Nullable types are separate Type objects, so each is listed beside its underlying
            // type.
            ReservedTypes = new Dictionary<Type, string>
            {
                { typeof(Boolean), "Fl" },
                { typeof(Boolean?), "Fl" },
                { typeof(DateTime), "Dt" },
                { typeof(DateTime?), "Dt" },
            };

            string reservedWordsPattern = String.Join("|", ReservedWords.Keys);
            // The regex tries the alternatives in the order the keys are joined, so a longer key
            // has to come before the key that is its own prefix. DescricaoAbreviada comes before
            // Descricao and NomeAbreviado before Nome, so the longer word wins. The match is
            // anchored at the start of the name and is case-sensitive.
            Regex = new Regex(String.Format("^({0})", reservedWordsPattern));
        }

        public ColumnNameConvention(string entityName, Type columnType, char prefixSeparator)
        {
            _entityName = entityName;
            _columnType = columnType;
            _prefixSeparator = prefixSeparator;
        }

        public string Apply(string name)
        {
            // Reserved types take priority. A DateTime column named DataCadastro becomes
            // DtCadastro, and one named Criacao becomes DtCriacao.
            if (ReservedTypes.ContainsKey(_columnType))
            {
                string replace = ReservedTypes[_columnType];
                Match m1 = Regex.Match(name);
                if (m1.Success)
                {
                    string key = m1.Value;
                    string tail = name.Replace(key, String.Empty);
                    return replace + tail;
                }

                return replace + name;
            }

            Match m2 = Regex.Match(name);
            if (m2.Success)
            {
                string key = m2.Value;
                string name2 = name.Replace(key, ReservedWords[key]);
                // When nothing follows the abbreviation, the entity name is appended so the column
                // stays distinct. With separator '_' and entity Cliente, Nome becomes Nm_Cliente,
                // while NomeCompleto becomes NmCompleto.
                if (name2.Equals(ReservedWords[key], StringComparison.OrdinalIgnoreCase))
                    name2 = name2 + _prefixSeparator + _entityName;

                return name2;
            }

            return name;
        }
    }
}
