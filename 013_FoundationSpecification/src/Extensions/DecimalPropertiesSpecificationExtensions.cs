/*
 * Adds a DecimalPrecisionRule to a decimal property specification and returns AddRule's result for
 * chaining. The overloads differ only in whether a scale is passed along with the precision.
 */
using Foundation.Specification.Interfaces;
using Foundation.Specification.RuleEngine.ConcreteRules;

namespace Foundation.Specification.Extensions
{
    public static class DecimalPropertiesSpecificationExtensions
    {
        public static IPropertySpecification<T, decimal> Precision<T>(this IPropertySpecification<T, decimal> spec, byte precision)
        {
            return spec.AddRule(new DecimalPrecisionRule<T>(precision));
        }

        public static IPropertySpecification<T, decimal> Precision<T>(this IPropertySpecification<T, decimal> spec, byte precision, byte scale)
        {
            return spec.AddRule(new DecimalPrecisionRule<T>(precision, scale));
        }
    }
}
