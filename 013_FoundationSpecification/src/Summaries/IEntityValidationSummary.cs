namespace Foundation.Specification.Summaries
{
    using System.Collections.Generic;

    /// <summary>
    /// Describes the entity validation summary.
    /// </summary>
    public interface IEntityValidationSummary
    {
        /// <summary>
        /// Indicates whether the entity validation has passed or not.
        /// </summary>
        bool Passed { get; }

        /// <summary>
        /// Property specifications validation summaries.
        /// </summary>
        IEnumerable<PropertyValidationSummary> PropertySummaries { get; }

        /// <summary>
        /// Class specification validation summaries.
        /// </summary>
        IEnumerable<ClassValidationSummary> ClassSummaries { get; }
    }
}
