/*
 * Warning-level logging contract: an enabled check, exception warnings, formatted warnings.
 */
using System;

namespace Foundation.Core.Logging
{
    public interface ILog
    {
        bool IsWarnEnabled { get; }

        void Warn(object message, Exception exception);

        void WarnFormat(string format, params object[] args);
    }
}
