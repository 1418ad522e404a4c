/*
 * Serializable exception that carries only a message.
 */
using System;

namespace Foundation.Persistence.NHibernate
{
    [Serializable]
    public class UIDProviderRequestException : Exception
    {
        public UIDProviderRequestException(string message) : base(message) { }
    }
}
