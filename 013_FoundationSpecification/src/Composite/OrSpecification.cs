/*
 * Combines two specifications so that an object passes when at least one side passes. Both sides
 * are evaluated on the same object and their summaries are merged with
 * ValidationSummaryHelper.Group. The merged pass flag is then replaced by the OR of the two flags.
 * Validate requires both sides to implement ISummarySpecification.
 */
using Foundation.Specification.Helpers;
using Foundation.Specification.Interfaces;
using Foundation.Specification.Summaries;

namespace Foundation.Specification.Composite
{
    internal class OrSpecification<T> : ISummarySpecification<T>
    {
        private readonly ISpecification<T> _specification1;
        private readonly ISpecification<T> _specification2;

        public OrSpecification(ISpecification<T> specification1, ISpecification<T> specification2)
        {
            _specification1 = specification1;
            _specification2 = specification2;
        }

        public IEntityValidationSummary IsSatisfiedBy(T objectToValidate)
        {
            // There is no short-circuit: the second side runs even when the first has already
            // passed.
            IEntityValidationSummary specification1Summary = _specification1.IsSatisfiedBy(objectToValidate);
            IEntityValidationSummary specification2Summary = _specification2.IsSatisfiedBy(objectToValidate);

            return BuildValidationSummary(specification1Summary, specification2Summary);
        }

        public IEntityValidationSummary Validate(T objectToValidate)
        {
            // If either side lacks Validate, neither side runs and a failed summary with null
            // result lists is returned.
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

        private IEntityValidationSummary BuildValidationSummary
            (IEntityValidationSummary specification1Summary, IEntityValidationSummary specification2Summary)
        {
            // Example: if the first side fails and the second passes, passed is true, yet the
            // returned summary still includes the first side's property and class results from the
            // grouping.
            bool passed = specification1Summary.Passed || specification2Summary.Passed;

            IEntityValidationSummary summary =
                ValidationSummaryHelper.Group(specification1Summary, specification2Summary);

            return new EntityValidationSummary(passed, summary.PropertySummaries, summary.ClassSummaries);
        }
    }
}
