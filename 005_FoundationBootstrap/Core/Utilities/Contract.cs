using System;

namespace Foundation.Core.Utilities
{
    /// <summary>
    /// Preconditions: a false condition throws TException, built with the message when one is given (for
    /// ArgumentNullException the single string is its parameter name).
    /// </summary>
    public static class Contract
    {
        public static void Requires<TException>(bool condition) where TException : Exception
        {
            if (!condition)
                throw (TException)Activator.CreateInstance(typeof(TException));
        }

        public static void Requires<TException>(bool condition, string message) where TException : Exception
        {
            if (!condition)
                throw (TException)Activator.CreateInstance(typeof(TException), message);
        }
    }
}
