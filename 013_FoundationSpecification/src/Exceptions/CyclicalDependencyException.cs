/*
 * Signals a property listed as its own dependency. The message is formatted from the property name
 * and the entity type name.
 */
using System;

namespace Foundation.Specification.Exceptions
{
    [Serializable]
    public class CyclicalDependencyException : Exception
    {
        public CyclicalDependencyException(string propertyName, string entityTypeName)
            : base(string.Format("Dependência cíclica encontrada na properidade {0} na especificação da classe {1}", propertyName, entityTypeName))
        {
            
        }
    }
}
