/*
 * Maps a Stream property to a single binary blob column for NHibernate. Reads wrap the column's
 * byte array in a new MemoryStream, and writes copy the whole stream from position zero into a
 * byte array parameter. A null value is stored and read back as DBNull. Because IsMutable is
 * false, the copy, cache and merge hooks pass the same reference through unchanged, and two
 * streams are compared with the streams' own Equals.
 */
using System;
using System.Data;
using System.IO;

using NHibernate;
using NHibernate.SqlTypes;
using NHibernate.UserTypes;
using NHibernate.Engine;
using System.Data.Common;

namespace Foundation.Persistence.NHibernate.CustomDataTypes
{
    public class StreamUserType : IUserType
    {
        #region IUserType Members

        /// <summary>
        /// Assemble, DeepCopy, Disassemble and Replace all return their argument as is. This
        /// matches IsMutable being false, so snapshots, cache entries and merges share the same
        /// stream instance.
        /// </summary>
        public object Assemble(object cached, object owner)
        {
            return cached;
        }

        public object DeepCopy(object value)
        {
            return value;
        }

        public object Disassemble(object value)
        {
            return value;
        }

        /// <summary>
        /// Declared with new because it hides the static object.Equals(object, object). Equal
        /// references, including two nulls, give true, and exactly one null gives false. Otherwise
        /// the first value's Equals decides.
        /// </summary>
        public new bool Equals(object x, object y)
        {
            if (ReferenceEquals(x, y))
            {
                return true;
            }
            if (x == null || y == null)
            {
                return false;
            }

            return x.Equals(y);
        }

        public int GetHashCode(object x)
        {
            // Every null hashes to one fixed value, the Stream type's hash plus 473. This stays
            // consistent with Equals treating two nulls as equal.
            return x == null ? typeof(Stream).GetHashCode() + 473 : x.GetHashCode();
        }

        public bool IsMutable
        {
            get { return false; }
        }

        public object NullSafeGet(DbDataReader rs, string[] names, ISessionImplementor session, object owner)
        {
            // Only the first column name is read, matching the single BinaryBlobSqlType declared
            // in SqlTypes.
            object streamReference = rs[names[0]];

            if (streamReference == DBNull.Value)
            {
                return null;
            }

            // A non-null column value is cast to a byte array and wrapped directly. A zero-length
            // value therefore gives an empty stream, not null.
            var byteArray = (byte[])streamReference;
            return new System.IO.MemoryStream(byteArray);
        }

        public void NullSafeSet(DbCommand cmd, object value, int index, ISessionImplementor session)
        {
            Stream stream = value as Stream;

            if (stream != null)
            {
                byte[] photo;
                photo = null;
                // Rewinds first so that the full content is stored even if the stream was already
                // read. This needs a seekable stream with a known Length.
                stream.Position = 0;
                photo = new byte[stream.Length];
                int offset = 0, read;
                // Read may return fewer bytes than asked, so the loop continues until the array is
                // full or Read returns 0. For example, a 10-byte stream read as 6 and then 4 bytes
                // ends with offset 10.
                while (offset < photo.Length && (read = stream.Read(photo, offset, photo.Length - offset)) > 0)
                {
                    offset += read;
                }
                IDataParameter dataParameter = cmd.Parameters[index];
                dataParameter.Value = photo;
            }
            else
            {
                // Any value that is not a Stream, including null, is written as a database NULL.
                IDataParameter dataParameter = cmd.Parameters[index];
                dataParameter.Value = DBNull.Value;
            }
        }

        public object Replace(object original, object target, object owner)
        {
            return original;
        }

        public Type ReturnedType
        {
            get { return typeof(Stream); }
        }

        public SqlType[] SqlTypes
        {
            get { return new[] { new BinaryBlobSqlType() }; }
        } 

        #endregion
    }
}
