/*
 * Combines two specifications so that an object is checked against both. Each entry point runs
 * both sides in order on the same object. It then merges their summaries through
 * ValidationSummaryHelper.Group and trims the result with OnlyFailures. IsSatisfiedBy works with
 * any ISpecification, but Validate needs both sides to also implement ISummarySpecification.
 */
using Foundation.Specification.Extensions;
using Foundation.Specification.Helpers;
using Foundation.Specification.Interfaces;
using Foundation.Specification.Summaries;

namespace Foundation.Specification.Composite
{
    internal class AndSpecification<T> : ISummarySpecification<T>
    {
        private readonly ISpecification<T> _specification1;
        private readonly ISpecification<T> _specification2;

        public AndSpecification(ISpecification<T> specification1, ISpecification<T> specification2)
        {
            _specification1 = specification1;
            _specification2 = specification2;
        }

        public IEntityValidationSummary IsSatisfiedBy(T objectToValidate)
        {
            // Both sides are always evaluated, even when the first does not pass, so the merged
            // summary can hold results from each.
            IEntityValidationSummary specification1Summary = _specification1.IsSatisfiedBy(objectToValidate);
            IEntityValidationSummary specification2Summary = _specification2.IsSatisfiedBy(objectToValidate);

            return BuildValidationSummary(specification1Summary, specification2Summary);
        }

        public IEntityValidationSummary Validate(T objectToValidate)
        {
            // If either side lacks Validate, neither side runs. A failed summary with no property
            // or class results is returned instead.
            if (_specification1 is ISummarySpecification<T> && _specification2 is ISummarySpecification<T>)
            {
                var specification1 = _specification1 as ISummarySpecification<T>;
                var specification2 = _specification2 as ISummarySpecification<T>;

                IEntityValidationSummary specification1Summary = specification1.Validate(objectToValidate);
                IEntityValidationSummary specification2Summary = specification2.Validate(objectToValidate);

                return BuildValidationSummary(specification1Summary, specification2Summary);
            }

            return new EntityValidationSummary(false, null, null);
        }

        private static IEntityValidationSummary BuildValidationSummary
            (IEntityValidationSummary specification1Summary, IEntityValidationSummary specification2Summary)
        {
            IEntityValidationSummary summary =
                ValidationSummaryHelper.Group(specification1Summary, specification2Summary);

            // Whether the combination passed is whatever the grouped summary reports; no separate
            // AND of the two flags is computed here.
            return summary.OnlyFailures();
        }
    }
}
