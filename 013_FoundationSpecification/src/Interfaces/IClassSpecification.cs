namespace Foundation.Specification.Interfaces
{
    using Metadata;
    using Summaries;

    /// <summary>
    /// Describes class specification. Defines validation and storage of rules applicable to an entity.
    /// </summary>
    /// <typeparam name="T">Type of entities to which the spec should be applicable.</typeparam>
    public interface IClassSpecification<T>
    {
        /// <summary>
        /// Performs the validation of all of the rules that are part of the specification.
        /// </summary>
        /// <param name="objectToValidate">Entity to be validated.</param>
        /// <returns>Class validation summary.</returns>
        ClassValidationSummary Validate(T objectToValidate);

        /// <summary>
        /// Retrieves all metadata related to the class specification.
        /// </summary>
        /// <returns>Class specification metadata.</returns>
        ClassSpecificationMetadata GetClassMetadata();
    }
}
