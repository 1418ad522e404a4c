/*
 * Treats null or the type's default value as missing: Validate fails on it unless _nextBool is
 * set, and ShouldContinue returns false for it.
 */
namespace Foundation.Specification.RuleEngine.ConcreteRules
{
    internal class NullableOrDefaultRule<T, TReturn> : RuleComponent<T, TReturn>
    {
        private readonly bool _nextBool;

        public NullableOrDefaultRule(bool nextBool)
        {
            _nextBool = nextBool;
            Message = "O objeto informado não pode ser nulo.";
        }

        public override RuleOutcome Validate(TReturn objectToValidate)
        {
            // For an int, 0 equals default and fails when _nextBool is false, while 5 passes; with
            // _nextBool true every value passes.
            var isValid = !Equals(objectToValidate, default(TReturn)) || _nextBool;
            var failMessage = string.Format(Message, objectToValidate);
            return BuildOutcome(isValid, failMessage);
        }

        public override bool ShouldContinue(TReturn objectToValidate)
        {
            // For reference types default is null too, so only non-null values reach the default
            // comparison.
            if (!Equals(objectToValidate, null))
            {
                return !Equals(objectToValidate, default(TReturn));
            }
            return false;
        }
    }
}
