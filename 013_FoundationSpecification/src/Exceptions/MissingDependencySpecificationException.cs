/*
 * Signals a dependency on an unspecified property. The format puts the entity type second and the
 * required property name third, which differs from the constructor's argument order.
 */
using System;

namespace Foundation.Specification.Exceptions
{
    [Serializable]
    public class MissingDependencySpecificationException : Exception
    {
        public MissingDependencySpecificationException(string propertyName, string requiredPropertyName, string entityTypeName)
            : base(string.Format("A propriedade {0} da classe {1} possui uma dependência não especificada com a propriedade {2}", propertyName, entityTypeName, requiredPropertyName))
        {
            
        }
    }
}
