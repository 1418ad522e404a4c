using System;

namespace Foundation.Specification.Exceptions
{
    /// <summary>
    /// Exception thrown when trying to change an object which has been flagged as
    /// frozen.
    /// </summary>
    [Serializable]
    public class ObjectFrozenException : Exception
    {
        /// <summary>
        /// Carries only the caller's message.
        /// </summary>
        public ObjectFrozenException(string message) : base(message)
        {
        }
    }
}
