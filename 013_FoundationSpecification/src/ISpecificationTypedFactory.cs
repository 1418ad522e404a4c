namespace Foundation.Specification
{
    using System;

    /// <summary>
    /// Defines interface for SpecificationTyped factory.
    /// </summary>
    public interface ISpecificationTypedFactory
    {
        /// <summary>
        /// Retrieves/builds SpecificationTyped instance for the provided type.
        /// </summary>
        /// <param name="entityType">Entity type.</param>
        /// <returns>Typed specification for the entity type.</returns>
        ISpecificationTyped GetInstance(Type entityType);
    }
}
