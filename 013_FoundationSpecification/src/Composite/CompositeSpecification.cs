/*
 * Applies a collection of specifications to one object and merges their results into a single
 * summary through ValidationSummaryHelper.Group. The stored sequence is enumerated again on every
 * call.
 */
using System.Collections.Generic;
using System.Linq;
using Foundation.Specification.Helpers;
using Foundation.Specification.Interfaces;
using Foundation.Specification.Summaries;

namespace Foundation.Specification.Composite
{
    internal class CompositeSpecification<T> : ISummarySpecification<T>
    {
        private readonly IEnumerable<ISpecification<T>> _specifications;

        public CompositeSpecification(IEnumerable<ISpecification<T>> specifications)
        {
            _specifications = specifications;
        }

        public IEntityValidationSummary IsSatisfiedBy(T objectToValidate)
        {
            IEnumerable<IEntityValidationSummary> entityValidationSummaries = IsSatisfiedByAll(objectToValidate);

            // ToArray forces the lazy Select, so each specification runs once before grouping.
            return ValidationSummaryHelper.Group(entityValidationSummaries.ToArray());
        }

        public IEntityValidationSummary Validate(T objectToValidate)
        {
            IEnumerable<IEntityValidationSummary> entityValidationSummaries = ValidateAll(objectToValidate);

            return ValidationSummaryHelper.Group(entityValidationSummaries.ToArray());
        }

        private IEnumerable<IEntityValidationSummary> IsSatisfiedByAll(T entity)
        {
            return _specifications.Select(x => x.IsSatisfiedBy(entity));
        }

        private IEnumerable<IEntityValidationSummary> ValidateAll(T entity)
        {
            // OfType drops any member that does not implement ISummarySpecification. Such members
            // add nothing to Validate, though they still count in IsSatisfiedBy.
            return _specifications.OfType<ISummarySpecification<T>>().Select(x => x.Validate(entity));
        }
    }
}
