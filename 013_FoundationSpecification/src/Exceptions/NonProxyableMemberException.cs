using System;

namespace Foundation.Specification.Exceptions
{
    /// <summary>
    /// The exception is an indication instance of a type that cannot be proxied by Castle is being passed to a proxy generator
    /// </summary>
    [Serializable]
    public class NonProxyableMemberException : Exception
    {
        /// <summary>
        /// Carries only the caller's message.
        /// </summary>
        public NonProxyableMemberException(string message) : base(message)
        {
        }
    }
}
