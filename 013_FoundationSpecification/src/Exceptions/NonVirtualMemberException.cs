using System;

namespace Foundation.Specification.Exceptions
{
    /// <summary>
    /// The exception is an indication instance of a type that is not marked as virtual is passed as an argument 
    /// where virtual is required.
    /// </summary>
    [Serializable]
    public class NonVirtualMemberException : Exception
    {
        /// <summary>
        /// Carries only the caller's message.
        /// </summary>
        public NonVirtualMemberException(string message) : base(message)
        {
        }
    }
}
