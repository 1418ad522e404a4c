/*
 * A rule that always passes and only carries a DateTimePrecision value, exposed through Precision
 * and IDateTimePrecisionProvider for metadata readers.
 */
using System;
using Foundation.Specification.Metadata;

namespace Foundation.Specification.RuleEngine.ConcreteRules
{
    internal class DateTimePrecisionRule<T> : RuleComponent<T, DateTime>, IDateTimePrecisionProvider
    {
        private readonly DateTimePrecision _dateTimePrecision;

        public DateTimePrecision Precision
        {
            get { return _dateTimePrecision; }
        }

        public DateTimePrecisionRule(DateTimePrecision dateTimePrecision)
        {
            _dateTimePrecision = dateTimePrecision;
        }

        public override RuleOutcome Validate(DateTime objectToValidate)
        {
            // The value is never checked, so every outcome passes and carries an empty message.
            return BuildOutcome(true, string.Empty);
        }

        public string GetAttributeType()
        {
            return "DateTimePrecision";
        }
    }
}
