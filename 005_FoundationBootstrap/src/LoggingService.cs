/*
 * Static entry point for bootstrap logging. Messages go to one shared logger, an EventLogger by
 * default, and assigning Logger redirects every later call process-wide.
 */
namespace Foundation.Bootstrap
{
    static class LoggingService
    {
        private static ILogger _defaultLogger = new EventLogger();

        public static ILogger Logger
        {
            get { return _defaultLogger; }
            set { _defaultLogger = value; }
        }

        public static void LogFailureAudit(string message)
        {
            Logger.LogFailureAudit(message);
        }

        public static void LogInformation(string message)
        {
            Logger.LogInformation(message);
        }
    }
}
