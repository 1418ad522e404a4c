/*
 * Converts SQLite errors by reading ErrorCode by reflection. Code 19 maps to
 * ForeignKeyViolationException, and anything else goes to NHibernate's generic handler.
 */
using System;
using System.Data.Common;
using System.Reflection;
using Foundation.Persistence.Exceptions;
using NHibernate.Exceptions;
using NHibernate.Util;

namespace Foundation.Persistence.NHibernate
{
    internal class SQLiteExceptionParser : ISQLExceptionConverter
    {
        private const string ErrorCodePropertyName = "ErrorCode";

        private const int ConstraintViolationErrorCode = 19;

        public Exception Convert(AdoExceptionContextInfo exceptionInfo)
        {
            var sqlLiteException = ADOExceptionHelper.ExtractDbException(exceptionInfo.SqlException);
            if (sqlLiteException != null)
            {
                var type = sqlLiteException.GetType();
                var property = type.GetProperty(ErrorCodePropertyName);
                if (property != null)
                {
                    // The value is read from the exception instance; a null value or a missing
                    // property skips the match.
                    var errorCode = property.GetValue(sqlLiteException, null);
                    if (errorCode != null)
                    {
                        // Only the numeric code is compared; the message text is not inspected.
                        if (System.Convert.ToInt32(errorCode).Equals(ConstraintViolationErrorCode))
                        {
                            return new ForeignKeyViolationException(exceptionInfo.Message, sqlLiteException, exceptionInfo.Sql);
                        }
                    }
                }
            }

            return SQLStateConverter.HandledNonSpecificException(exceptionInfo.SqlException, exceptionInfo.Message, exceptionInfo.Sql);
        }
    }
}
