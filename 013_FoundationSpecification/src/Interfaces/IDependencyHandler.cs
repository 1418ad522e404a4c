namespace Foundation.Specification.Interfaces
{
    using System.Collections.Generic;

    using Summaries;

    /// <summary>
    /// Handles the dependencies between property specifications.
    /// </summary>
    /// <typeparam name="T">Entity type.</typeparam>
    internal interface IDependencyHandler<T>
    {
        /// <summary>
        /// Verifies the dependencies of the provided property specifications.
        /// </summary>
        /// <param name="propertiesSpecifications">Property specifications to be verified.</param>
        void VerifyDependencies(IList<IPropertySpecificationHandler<T>> propertiesSpecifications);

        /// <summary>
        /// Indicates whether the property specification depends on properties that have not been evaluated yet.
        /// </summary>
        /// <param name="propertySpec">Property specification to be checked.</param>
        /// <param name="summaries">Summaries of the already evaluated properties.</param>
        /// <returns>True if there is at least one unevaluated dependency, otherwise false.</returns>
        bool PropertyContainsUnevaluatedDependencies(IPropertySpecificationHandler<T> propertySpec, IEnumerable<PropertyValidationSummary> summaries);
    }
}
