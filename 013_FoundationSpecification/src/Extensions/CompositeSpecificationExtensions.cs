/*
 * Lets specifications be combined fluently. Each method only wraps its arguments in the matching
 * composite, so a.And(b).Or(c) builds nested objects, and nothing is evaluated until IsSatisfiedBy
 * or Validate is called.
 */
using Foundation.Specification.Composite;
using Foundation.Specification.Interfaces;

namespace Foundation.Specification.Extensions
{
    public static class CompositeSpecificationExtensions
    {
        public static ISummarySpecification<T> And<T>(this ISpecification<T> specification1, ISpecification<T> specification2)
        {
            return new AndSpecification<T>(specification1, specification2);
        }

        public static ISummarySpecification<T> Or<T>(this ISpecification<T> specification1, ISpecification<T> specification2)
        {
            return new OrSpecification<T>(specification1, specification2);
        }

        public static ISummarySpecification<T> Not<T>(this ISpecification<T> specification)
        {
            return new NotSpecification<T>(specification);
        }
    }
}
