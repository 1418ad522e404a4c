/*
 * Checks that an integer lies in an inclusive range, with both bounds placed in Message at
 * construction.
 */
namespace Foundation.Specification.RuleEngine.ConcreteRules
{
    internal class RangeRule<T> : RuleComponent<T, int>
    {
        private readonly int _finalValue;
        private readonly int _initialValue;

        public RangeRule(int initialValue, int finalValue)
        {
            _initialValue = initialValue;
            _finalValue = finalValue;
            Message = string.Format("Valor informado não deve ser menor que '{0}', nem maior que '{1}'.", _initialValue, _finalValue);
        }

        public override RuleOutcome Validate(int objectToValidate)
        {
            // With 1 and 10, both 1 and 10 pass while 0 and 11 fail; if initialValue is greater
            // than finalValue no value passes.
            var success = objectToValidate >= _initialValue && objectToValidate <= _finalValue;
            var message = string.Format(Message, _initialValue, _finalValue, objectToValidate);
            return BuildOutcome(success, message);
        }
    }
}
