/*
 * Fails when an integer is greater than a fixed maximum, which the constructor has already placed
 * in Message.
 */
namespace Foundation.Specification.RuleEngine.ConcreteRules
{
    internal class MaxRule<T> : RuleComponent<T, int>
    {
        private readonly int _max;

        public MaxRule(int max)
        {
            _max = max;
            Message = string.Format("Valor informado não deve ser maior que '{0}'.", _max);
        }

        public override RuleOutcome Validate(int objectToValidate)
        {
            // The bound is inclusive: with max 10, 10 passes and 11 fails.
            var success = objectToValidate <= _max;
            var message = string.Format(Message, _max, objectToValidate);
            return BuildOutcome(success, message);
        }
    }
}
