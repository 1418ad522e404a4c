/*
 * Adds date rules to a DateTime property specification and returns a specification for further
 * chaining.
 */
using System;
using Foundation.Specification.Interfaces;
using Foundation.Specification.Metadata;
using Foundation.Specification.RuleEngine.ConcreteRules;

namespace Foundation.Specification.Extensions
{
    public static class DateTimePropertiesSpecificationExtensions
    {
        public static IPropertySpecification<T, DateTime> Between<T>(this IPropertySpecification<T, DateTime> spec,
                                                                     DateTime initialDate, DateTime finalDate)
        {
            var rule = new DateBetweenRule<T>(initialDate, finalDate);
            spec.AddRule(rule);

            // Between ignores AddRule's return value and hands back the spec it was given, while
            // Precision returns whatever AddRule returns.
            return spec;
        }

        public static IPropertySpecification<T, DateTime> Precision<T>(this IPropertySpecification<T, DateTime> spec,
                                                                     DateTimePrecision precision)
        {
            return spec.AddRule(new DateTimePrecisionRule<T>(precision));
        }
    }
}
