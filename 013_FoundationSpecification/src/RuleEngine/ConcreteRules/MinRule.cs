/*
 * Fails when an integer is less than a fixed minimum, which the constructor has already placed in
 * Message.
 */
namespace Foundation.Specification.RuleEngine.ConcreteRules
{
    internal class MinRule<T> : RuleComponent<T, int>
    {
        private readonly int _min;

        public MinRule(int min)
        {
            _min = min;
            Message = string.Format("Valor informado não deve ser menor que '{0}'.", _min);
        }

        public override RuleOutcome Validate(int objectToValidate)
        {
            // The bound is inclusive: with min 0, 0 passes and -1 fails.
            var success = objectToValidate >= _min;
            var message = string.Format(Message, _min, objectToValidate);
            return BuildOutcome(success, message);
        }
    }
}
