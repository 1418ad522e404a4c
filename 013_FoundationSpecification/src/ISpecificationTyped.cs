namespace Foundation.Specification
{
    using System;

    using Metadata;
    using Summaries;

    /// <summary>
    /// Provides functionality for retrieval of entity validation summaries.
    /// </summary>
    public interface ISpecificationTyped
    {
        /// <summary>
        /// Retrieves the metadata for the provided action type.
        /// </summary>
        /// <param name="actionType">Action type.</param>
        /// <returns>Action specification metadata.</returns>
        SpecificationMetadata GetMedata(string actionType);

        /// <summary>
        /// Validates the entity with the provided action type.
        /// </summary>
        /// <param name="entity">Entity to be checked.</param>
        /// <param name="actionType">Action type.</param>
        /// <returns>Entity validation summary.</returns>
        IEntityValidationSummary Validate(object entity, string actionType);
    }
}
