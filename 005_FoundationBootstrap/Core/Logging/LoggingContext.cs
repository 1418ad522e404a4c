/*
 * Hands out ILog instances that tag each warning with a type's full name and pass it to
 * Trace.TraceWarning, so the output goes to whatever trace listeners the process has configured.
 */
using System;
using System.Diagnostics;

namespace Foundation.Core.Logging
{
    /// <summary>
    /// Loggers named after a type; they write to System.Diagnostics.Trace.
    /// </summary>
    public static class LoggingContext
    {
        public static ILog For<T>()
        {
            return new TraceLog(typeof(T).FullName);
        }

        private sealed class TraceLog : ILog
        {
            private readonly string _name;

            public TraceLog(string name)
            {
                _name = name;
            }

            public bool IsWarnEnabled
            {
                // Always true, so callers that check it never skip a warning.
                get { return true; }
            }

            public void Warn(object message, Exception exception)
            {
                // A null exception adds nothing; otherwise its text follows the message on a new
                // line.
                Trace.TraceWarning("{0}: {1}{2}", _name, message, exception == null ? string.Empty : Environment.NewLine + exception);
            }

            public void WarnFormat(string format, params object[] args)
            {
                Trace.TraceWarning("{0}: {1}", _name, string.Format(format, args));
            }
        }
    }
}
