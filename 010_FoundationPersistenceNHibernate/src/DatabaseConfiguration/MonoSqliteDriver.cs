using System.Data;
using System.Data.Common;
using NHibernate.Driver;
using NHibernate.Engine;
using NHibernate.SqlTypes;

namespace Foundation.Persistence.NHibernate.DatabaseConfiguration
{
    /// <summary>
    /// NHibernate driver for Mono.Data.Sqlite, the SQLite provider in Mono's GAC (over the system's
    /// libsqlite3), with the settings of NHibernate's own SQLite20Driver: named "@" parameters and one
    /// open reader at a time. Mono.Data.Sqlite runs no command while a connection opens, so foreign
    /// keys stay as SQLite leaves them (not enforced).
    /// </summary>
    internal class MonoSqliteDriver : ReflectionBasedDriver
    {
        public MonoSqliteDriver()
            : base("Mono.Data.Sqlite, Version=4.0.0.0, Culture=neutral, PublicKeyToken=0738eb9f132ed756",
                   "Mono.Data.Sqlite.SqliteConnection",
                   "Mono.Data.Sqlite.SqliteCommand")
        {
        }

        /// <summary>
        /// Mono.Data.Sqlite writes a DateTime2 parameter as the culture's text, which it cannot read
        /// back; as DateTime it writes ISO 8601 with the fractions of a second.
        /// </summary>
        protected override void InitializeParameter(DbParameter dbParam, string name, SqlType sqlType)
        {
            base.InitializeParameter(dbParam, name, sqlType.DbType == DbType.DateTime2 ? SqlTypeFactory.DateTime : sqlType);
        }

        public override IResultSetsCommand GetResultSetsCommand(ISessionImplementor session)
        {
            return new BasicResultSetsCommand(session);
        }

        public override bool UseNamedPrefixInSql
        {
            get { return true; }
        }

        public override bool UseNamedPrefixInParameter
        {
            get { return true; }
        }

        public override string NamedPrefix
        {
            get { return "@"; }
        }

        public override bool SupportsMultipleOpenReaders
        {
            get { return false; }
        }

        public override bool SupportsMultipleQueries
        {
            get { return true; }
        }

        public override bool SupportsNullEnlistment
        {
            get { return false; }
        }

        public override bool HasDelayedDistributedTransactionCompletion
        {
            get { return true; }
        }
    }
}
