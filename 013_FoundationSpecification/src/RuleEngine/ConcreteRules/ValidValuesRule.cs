/*
 * Passes when the value equals one of a fixed list of allowed values, which the message lists.
 */
using System.Collections.Generic;
using System.Linq;

namespace Foundation.Specification.RuleEngine.ConcreteRules
{
    internal class ValidValuesRule<T, TReturn> : RuleComponent<T, TReturn>
    {
        private readonly IEnumerable<TReturn> _validValues;
        private readonly string _stringJoinedValues;

        public ValidValuesRule(IEnumerable<TReturn> validValues)
        {
            // ToList takes a snapshot, so later changes to the source sequence do not reach the
            // rule; for 1, 2, 3 the joined text is "1; 2; 3".
            _validValues = validValues.ToList();
            _stringJoinedValues = string.Join("; ", _validValues);
            Message = "O valor informado deve estar entre os valores permitidos: '{0}'.";
        }

        public override RuleOutcome Validate(TReturn objectToValidate)
        {
            // Contains uses default equality, so strings compare case-sensitively and "a" is not
            // found in "A; B".
            var success = _validValues.Contains(objectToValidate);
            var message = string.Format(Message, _stringJoinedValues, objectToValidate);
            return BuildOutcome(success, message);
        }
    }
}
