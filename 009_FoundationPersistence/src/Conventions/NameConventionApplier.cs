namespace Foundation.Persistence.Conventions
{
    using System;
    using System.Collections.Generic;
    using System.Reflection;

    /// <summary>
    /// Classe que aplica as convenções de mapeamento para os nomes
    /// que serão utilizados pela camada de persistência.
    /// Os locais onde as convenções devem ser aplicadas são:
    /// Nome de Tabelas, Colunas e Chaves Estrangeiras.
    /// </summary>
    public static class NameConventionApplier
    {
        /// <summary>
        /// Construtor.
        /// </summary>
        static NameConventionApplier()
        {
            //
            // Convenções que serão executadas para os nomes das tabelas de domínio
            //
            TableConventions = new List<IPersistenceNameConvention> { new SpecialCharactersConvention(), new ExceptionWordsConvention(), new PascalCaseConvention('_'), new LimitOfCharactersConvention(30, '_'), new UppercaseConvention() };
        }

        /// <summary>
        /// Lista de convenções aplicadas aos nomes das tabelas.
        /// </summary>
        public static IEnumerable<IPersistenceNameConvention> TableConventions { get; set; }

        /// <summary>
        /// Aplica as convenções na entidade de domínio informada, retornando
        /// o nome adequado para a tabela referente ao tipo de entidade.
        /// </summary>
        /// <param name="entityTableName">Nome da tabela que será modificado pelas conveções.</param>
        /// <returns>Nome da tabela transformado pelas convenções.</returns>
        public static string ApplyOnTable(string entityTableName)
        {
            if (string.IsNullOrWhiteSpace(entityTableName))
            {
                throw new ArgumentException("The argument tableName must have a valid value");
            }

            // The order of TableConventions matters: case and splitting run before the
            // 30-character limit, and upper-casing runs last.
            return ApplyConventions(TableConventions, entityTableName);
        }

        /// <summary>
        /// Aplica as convenções no campo de domínio informado, retornando
        /// o nome adequado para a coluna referente à propriedade de domínio.
        /// </summary>
        /// <param name="columnName">Nome da coluna que será modificado pelas conveções.</param>
        /// <param name="columnType">Tipo da coluna que será modificado pelas conveções.</param>
        /// <param name="entityTableName">Nome da tabela para aplicar como prefixo da coluna.</param>
        /// <returns>Nome da coluna transformado pelas convenções.</returns>
        public static string ApplyOnColumn(string columnName, Type columnType, string entityTableName)
        {
            if (string.IsNullOrWhiteSpace(columnName))
            {
                throw new ArgumentException("The argument columnName must have a valid value");
            }
            if (columnType == null)
            {
                throw new ArgumentNullException("columnType");
            }
            if (string.IsNullOrWhiteSpace(entityTableName))
            {
                throw new ArgumentException("The argument entityTableName must have a valid value");
            }

            // The column pipeline is built per call because the table name and column type vary.
            // The table prefix is added before splitting and the length limit, so the prefix
            // counts toward the 30 characters; identifier and foreign-key rules run after
            // upper-casing.
            var conventions = new List<IPersistenceNameConvention> { new SpecialCharactersConvention(), new ExceptionWordsConvention(), new ColumnNameConvention(entityTableName, columnType, '_'), new PascalCaseConvention('_'), new LimitOfCharactersConvention(30, '_'), new UppercaseConvention(), new IdentifierConvention(), new ForeignKeyColumnConvention(columnType) };
            return ApplyConventions(conventions, columnName);
        }

        /// <summary>
        /// Realiza a geração de um nome para a chave estrangeira deste relacionamento.
        /// </summary>
        /// <param name="sourceTableName">Nome da tabela em que a chave estrangeira é criada..</param>
        /// <param name="columnName">Nome da coluna que referencia a chave estrangeira na tabela origem.</param>
        /// <param name="sourceColumnType">Tipo da coluna na tabela origem.</param>
        public static string ApplyOnForeignKeyConstraint(string sourceTableName, string columnName, MemberInfo sourceColumnType)
        {
            // Both table names pass through the same table pipeline; columnName is used exactly as
            // given.
            string sourceName = ApplyOnTable(sourceTableName);
            // sourceColumnType is not null-checked; a null here throws when Name is read.
            string targetName = ApplyOnTable(sourceColumnType.Name);
            
            // Example shape: FK__ORDER__CUSTOMER_ID__CUSTOMER, with double underscores separating
            // the parts.
            return string.Format("FK__{0}__{1}__{2}", sourceName, columnName, targetName);
        }

        /// <summary>
        /// Aplica as convenções informadas sobre o nome da entidade para
        /// gerar o nome que será utilizado pelo repositório de dados.
        /// </summary>
        /// <param name="conventions">Lista de convenções a serem aplicadas.</param>
        /// <param name="name">Nome da classe de domínio sobre o qual será executada as convenções.</param>
        /// <returns>Nome definitivo para uso no repositório de dados.</returns>
        private static string ApplyConventions(IEnumerable<IPersistenceNameConvention> conventions, string name)
        {
            // Each convention takes the previous output, so the result depends on list order; an
            // empty list returns the name unchanged.
            string preConventioned = name;
            foreach (var convention in conventions)
            {
                preConventioned = convention.Apply(preConventioned);
            }

            return preConventioned;
        }
    }
}
