/*
 * NHibernate user type that stores an ExtendableEnum<int> subclass in one integer column. Reading
 * converts the column value to an int and returns the matching defined instance of TEnum, and
 * throws when none matches. Writing puts the instance's Value, or DBNull for null, into the
 * command parameter. IsMutable is false, so DeepCopy, Replace, Assemble and Disassemble hand back
 * the same object.
 */
using System;
using System.Data;
using System.Linq;
using Foundation.Core.DataType;
using NHibernate;
using NHibernate.SqlTypes;
using NHibernate.UserTypes;
using NHibernate.Engine;
using System.Data.Common;

namespace Foundation.Persistence.NHibernate.CustomDataTypes
{
	internal class ExtendableEnumUserType<TEnum> :
        IUserType
		where TEnum : ExtendableEnum<int>
	{
		public bool IsMutable
		{
			get { return false; }
		}

		public Type ReturnedType
		{
			get { return typeof (TEnum); }
		}

		public SqlType[] SqlTypes
		{
			get { return new[] { NHibernateUtil.Int32.SqlType }; }
		}

		public object NullSafeGet(DbDataReader rs, string[] names, ISessionImplementor session, object owner)
		{
			// The column is read through NHibernate's string type, and Convert.ToInt32 below turns
			// the result into an int.
			var value = NHibernateUtil.String.NullSafeGet(rs, names[0], session);
			if (value == null)
				return null;

			var converted = Convert.ToInt32(value);

			// Linear search over the defined values: the first instance whose Value equals the
			// stored number is returned, so a stored 2 yields the instance declared with value 2.
			var values = ExtendableEnum<int>.DefinedValuesOf(typeof(TEnum));
			foreach (ExtendableEnum<int> obj in values)
			{
				if (obj.Value == converted)
					return obj;
			}

            // Lists the supported values in the message, for example "1, 2, 5", so an unknown
            // stored number can be traced.
            var valuesDefined = string.Join(", ", values.Select(e => e.Value));
			throw new NotSupportedException(string.Format("Foi encontrado o valor \"{0}\", este não é suportado pela enumeração \"{1}\". Os valores suportados são: [{2}].", converted, typeof(TEnum).FullName, valuesDefined));
		}

		public void NullSafeSet(DbCommand cmd, object value, int index, ISessionImplementor session)
		{
			if (value == null)
			{
				((IDataParameter)cmd.Parameters[index]).Value = DBNull.Value;
				return;
			}

			// A value that is not an ExtendableEnum<int> fails this cast with
			// InvalidCastException.
			var extendedEnumValue = (ExtendableEnum<int>)value;
			((IDataParameter)cmd.Parameters[index]).Value = extendedEnumValue.Value;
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

		public new bool Equals(object x, object y)
		{
			if (ReferenceEquals(x, y))
				return true;
			if (x == null || y == null)
				return false;

			return x.Equals(y);
		}

		public int GetHashCode(object x)
		{
			return x == null ? 0 : x.GetHashCode();
		}
	}
}
