/*
 * Declares a container for one entity type that answers, for an action name given as a string
 * (such as the names in DefaultSpecificationActions), whether a specification exists, its
 * metadata, and validation results.
 */
namespace Foundation.Specification
{
    using Metadata;

    using Summaries;

    using Interfaces;

    public interface ISpecificationContainer<T>
    {
        SpecificationMetadata GetMetadata(string actionName);

        ISpecification<T> GetSpecificationForAction(string actionName);

        IEntityValidationSummary IsSatisfiedBy(string actionName, T objectToValidate);

        bool IsSpecified(string actionName);

        void SetCustomAttribute<TValueType>(string actionName, string objectKey, TValueType value);

        IEntityValidationSummary Validate(string actionName, T objectToValidate);
    }
}
