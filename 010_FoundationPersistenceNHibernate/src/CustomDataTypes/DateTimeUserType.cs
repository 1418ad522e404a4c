/*
 * Custom NHibernate type that reads and writes date values through NHibernate's DateTime2 type.
 * Since DateTime is an immutable value, copying, merging and caching hand back the same object,
 * and equality defers to object.Equals.
 */
using System;
using System.Data;
using System.Data.Common;
using NHibernate;
using NHibernate.Engine;
using NHibernate.SqlTypes;
using NHibernate.UserTypes;

namespace Foundation.Persistence.NHibernate.CustomDataTypes
{
    /// <summary>
    /// Maps DateTime (and DateTime?) properties to a DateTime2 column, so the time keeps its full
    /// precision; the custom dialects give DateTime2 their own column type.
    /// </summary>
    public class DateTimeUserType : IUserType
    {
        public SqlType[] SqlTypes
        {
            // A single column, so NullSafeGet reads only the first entry of names.
            get { return new[] { new SqlType(DbType.DateTime2) }; }
        }

        public Type ReturnedType
        {
            get { return typeof(DateTime); }
        }

        public bool IsMutable
        {
            // Reported false to match DeepCopy, Replace, Assemble and Disassemble, which all
            // return their argument as it came.
            get { return false; }
        }

        public object NullSafeGet(DbDataReader rs, string[] names, ISessionImplementor session, object owner)
        {
            // A DBNull column comes back as null, which is how a DateTime? property receives no
            // value.
            return NHibernateUtil.DateTime2.NullSafeGet(rs, names[0], session);
        }

        public void NullSafeSet(DbCommand cmd, object value, int index, ISessionImplementor session)
        {
            NHibernateUtil.DateTime2.NullSafeSet(cmd, value, index, session);
        }

        public new bool Equals(object x, object y)
        {
            return object.Equals(x, y);
        }

        public int GetHashCode(object x)
        {
            return x == null ? 0 : x.GetHashCode();
        }

        public object DeepCopy(object value)
        {
            return value;
        }

        public object Replace(object original, object target, object owner)
        {
            return original;
        }

        public object Assemble(object cached, object owner)
        {
            return cached;
        }

        public object Disassemble(object value)
        {
            return value;
        }
    }
}
