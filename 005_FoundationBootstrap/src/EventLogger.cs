/*
 * Writes bootstrap log messages to a Windows event log under a fixed log name and source. Each
 * message opens and disposes its own EventLog, so every call stands alone and no handle is held
 * between calls.
 */
using System.Diagnostics;

namespace Foundation.Bootstrap
{
    class EventLogger : ILogger
    {
        #region Fields

        private const string LogName = "Bootstrap Events Logger";
        private const string Source = "Jalbenia Foundation Bootstrap";

        #endregion Fields

        #region Public Methods and Operators

        public void LogFailureAudit(string message)
        {
            using (var eventLog = new EventLog(LogName))
            {
                eventLog.Source = Source;
                eventLog.WriteEntry(message, EventLogEntryType.FailureAudit);
            }
        }

        public void LogInformation(string message)
        {
            using (var eventLog = new EventLog(LogName))
            {
                eventLog.Source = Source;
                eventLog.WriteEntry(message, EventLogEntryType.Information);
            }
        }

        #endregion Public Methods and Operators
    }
}
