namespace Foundation.Core.Execution
{
    /// <summary>
    /// The process-wide context, where bootstrap modules keep the application's factories.
    /// </summary>
    public static class ApplicationContext
    {
        private static volatile ExtensibleContext _current = new ExtensibleContext();

        public static ExtensibleContext Current
        {
            get { return _current; }
        }

        /// <summary>
        /// Starts a new, empty application context (the ExecutionContext bootstrap module does this when a
        /// platform starts).
        /// </summary>
        public static void Initialize()
        {
            _current = new ExtensibleContext();
        }
    }
}
