using System;
using System.Runtime.Serialization;

namespace Foundation.Core.Inject
{
    /// <summary>
    /// A type that the injector cannot build: an unbound interface or abstract class, a constructor
    /// parameter that cannot be resolved, or a circular dependency.
    /// </summary>
    [Serializable]
    public class InjectException : Exception
    {
        public InjectException()
        {
        }

        public InjectException(string message) : base(message)
        {
        }

        public InjectException(string message, Exception innerException) : base(message, innerException)
        {
        }

        protected InjectException(SerializationInfo info, StreamingContext context) : base(info, context)
        {
        }
    }
}
