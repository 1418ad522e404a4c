/*
 * Checks that a date lies within an inclusive range and names the range in its failure message.
 */
using System;

namespace Foundation.Specification.RuleEngine.ConcreteRules
{
    internal class DateBetweenRule<T> : RuleComponent<T, DateTime>
    {
        private readonly DateTime _finalDate;
        private readonly DateTime _initialDate;

        public DateBetweenRule(DateTime initialDate, DateTime finalDate)
        {
            _initialDate = initialDate;
            _finalDate = finalDate;
            // Both dates are put into Message here, so the Format in Validate finds no
            // placeholders left and returns this text as it is.
            Message = string.Format("A data informada deve estar entre '{0}' e '{1}'.", _initialDate.ToShortDateString(), _finalDate.ToShortDateString());
        }

        public override RuleOutcome Validate(DateTime objectToValidate)
        {
            // The comparison uses the full DateTime, time of day included, so with a final date at
            // midnight, 10:00 on that day fails.
            var success = objectToValidate >= _initialDate && objectToValidate <= _finalDate;
            var message = string.Format(Message, _initialDate, _finalDate, objectToValidate.ToShortDateString());
            return BuildOutcome(success, message);
        }
    }
}
