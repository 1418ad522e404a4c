using System;

namespace Foundation.Specification.Exceptions
{
    /// <summary>
    /// Exception thrown when trying to freeze an object which
    /// is not an instance of the <see cref="Freezable{T}"/> class.
    /// </summary>
    [Serializable]
    public class NotFreezableObjectException : Exception
    {
        /// <summary>
        /// Carries only the caller's message.
        /// </summary>
        public NotFreezableObjectException(string message) : base(message)
        {
        }
    }
}
