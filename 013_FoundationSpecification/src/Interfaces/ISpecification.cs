namespace Foundation.Specification.Interfaces
{
    using Summaries;

    /// <summary>
    /// Describes specification. Defines validation and storage of rules applicable to an entity.
    /// </summary>
    /// <typeparam name="T">Type of entities to which the spec should be applicable.</typeparam>
    public interface ISpecification<T>
    {
        /// <summary>
        /// Performs validation on the provided type.
        /// </summary>
        /// <param name="objectToValidate">Entity to be validated.</param>
        /// <returns>Validation result that is asserted to true if the validation passes through all rules.</returns>
        IEntityValidationSummary IsSatisfiedBy(T objectToValidate);
    }
}
