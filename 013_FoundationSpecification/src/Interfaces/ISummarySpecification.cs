namespace Foundation.Specification.Interfaces
{
    using Summaries;

    /// <summary>
    /// Describes a specification capable of providing validation summary.
    /// </summary>
    /// <typeparam name="T">Type of the entities that are going to be validated.</typeparam>
    public interface ISummarySpecification<T> : ISpecification<T>
    {
        /// <summary>
        /// Processes the provided object and provides an entity validation summary on the processing.
        /// </summary>
        /// <param name="objectToValidate">Entity to be validated.</param>
        /// <returns>Entity validation summary.</returns>
        IEntityValidationSummary Validate(T objectToValidate);
    }
}
