/*
 * Inverts another specification's outcome. Both entry points flip only the Passed flag of the
 * wrapped summary. They pass its property and class summaries through unchanged, so a negated pass
 * still carries the inner results.
 */
using Foundation.Specification.Interfaces;
using Foundation.Specification.Summaries;

namespace Foundation.Specification.Composite
{
    internal class NotSpecification<T> : ISummarySpecification<T>
    {
        private readonly ISpecification<T> _wrappedSpecification;

        public NotSpecification(ISpecification<T> wrappedSpecification)
        {
            _wrappedSpecification = wrappedSpecification;
        }

        public IEntityValidationSummary IsSatisfiedBy(T objectToValidate)
        {
            IEntityValidationSummary summary = _wrappedSpecification.IsSatisfiedBy(objectToValidate);

            return new EntityValidationSummary(!summary.Passed, summary.PropertySummaries, summary.ClassSummaries);
        }

        public IEntityValidationSummary Validate(T objectToValidate)
        {
            // When the wrapped specification has no Validate, the result is a failed summary with
            // null result lists rather than the inverse of an evaluation.
            if (_wrappedSpecification is ISummarySpecification<T>)
            {
                var wrappedSummarySpecification = _wrappedSpecification as ISummarySpecification<T>;

                IEntityValidationSummary summary = wrappedSummarySpecification.Validate(objectToValidate);

                return new EntityValidationSummary(!summary.Passed, summary.PropertySummaries, summary.ClassSummaries);
            }

            return new EntityValidationSummary(false, null, null);
        }
    }
}
