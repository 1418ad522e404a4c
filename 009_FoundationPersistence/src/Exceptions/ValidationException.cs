/*
 * An InvalidOperationException subtype that takes only a message, with no inner exception.
 */
namespace Foundation.Persistence.Exceptions
{
    using System;

    [Serializable]
    public class ValidationException : InvalidOperationException
    {
        public ValidationException(string message)
            : base(message)
        {
        }
    }
}
