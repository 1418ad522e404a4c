/*
 * Converts PostgreSQL errors. It reads an ErrorCode property by reflection, so no driver type is
 * referenced here, and maps code 23503 to ForeignKeyViolationException. Every other case goes to
 * NHibernate's generic handler.
 */
using System;
using System.Data;
using NHibernate.Exceptions;
using NHibernate.Util;
using Foundation.Persistence.Exceptions;
using System.Data.Common;
using System.Reflection;

namespace Foundation.Persistence.NHibernate
{
    internal class PostgreExceptionParser : ISQLExceptionConverter
    {
        private const string ErrorCodePropertyName = "ErrorCode";

        private const int ConstraintViolationErrorCode = 23503;

        public Exception Convert(AdoExceptionContextInfo adoExceptionContextInfo)
        {
            var postgreException = ADOExceptionHelper.ExtractDbException(adoExceptionContextInfo.SqlException);
            if (postgreException != null)
            {
                var type = postgreException.GetType();
                // GetProperty returns null when the exception type has no public ErrorCode
                // property, and the generic path is then used.
                var property = type.GetProperty(ErrorCodePropertyName);
                if (property != null)
                {
                    var errorCode = property.GetValue(postgreException, null);
                    if (errorCode != null)
                    {
                        // Convert.ToInt32 accepts a boxed int or a numeric string, so a code given
                        // as "23503" matches as well; a non-numeric string throws FormatException
                        // here.
                        if (System.Convert.ToInt32(errorCode).Equals(ConstraintViolationErrorCode))
                        {
                            return new ForeignKeyViolationException(adoExceptionContextInfo.Message, postgreException, adoExceptionContextInfo.Sql);
                        }
                    }
                }
            }

            return SQLStateConverter.HandledNonSpecificException(adoExceptionContextInfo.SqlException, adoExceptionContextInfo.Message, adoExceptionContextInfo.Sql);
        }
    }
}
