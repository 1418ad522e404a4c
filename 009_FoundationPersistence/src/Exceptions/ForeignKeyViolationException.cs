/*
 * An InvalidOperationException that also keeps the SQL text in Sql, which can still be set after
 * construction.
 */
namespace Foundation.Persistence.Exceptions
{
    using System;

    [Serializable]
    public class ForeignKeyViolationException : InvalidOperationException
    {
        public string Sql { get; set; }

        public ForeignKeyViolationException(string message, Exception innerException, string sql)
            : base(message, innerException)
        {
            this.Sql = sql;
        }
    }
}
