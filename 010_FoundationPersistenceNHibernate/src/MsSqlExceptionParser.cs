/*
 * Turns SQL Server ADO errors into exceptions: error number 547 becomes
 * ForeignKeyViolationException, and any other error goes to NHibernate's generic handling.
 */
using System;
using NHibernate.Exceptions;
using Foundation.Persistence.Exceptions;
using System.Data.SqlClient;
using System.Data.Common;
using NHibernate.Util;

namespace Foundation.Persistence.NHibernate
{
    internal class MsSqlExceptionParser : ISQLExceptionConverter
    {
        private const int ConstraintViolationErrorCode = 547;

        public Exception Convert(AdoExceptionContextInfo exceptionInfo)
        {
            // The as-cast yields null for anything that is not a SqlException, and that case falls
            // through to the generic path.
            var adoException = ADOExceptionHelper.ExtractDbException(exceptionInfo.SqlException) as SqlException;
            if (adoException != null)
            {
                if (adoException.Number.Equals(ConstraintViolationErrorCode))
                {
                    return new ForeignKeyViolationException(exceptionInfo.Message, adoException, exceptionInfo.Sql);
                }
            }

            return SQLStateConverter.HandledNonSpecificException(exceptionInfo.SqlException, exceptionInfo.Message, exceptionInfo.Sql);
        }
    }
}
