/*
 * Creates a new SpecificationTyped for each requested entity type.
 */
namespace Foundation.Specification
{
    using System;

    public class SpecificationTypedFactory : ISpecificationTypedFactory
    {
        public ISpecificationTyped GetInstance(Type entityType)
        {
            return new SpecificationTyped(entityType);
        }
    }
}
