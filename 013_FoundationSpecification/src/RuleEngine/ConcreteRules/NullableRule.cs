/*
 * Tests only for null: Validate fails on null unless _nextBool is set, and ShouldContinue is false
 * only for null.
 */
namespace Foundation.Specification.RuleEngine.ConcreteRules
{
    internal class NullableRule<T, TReturn> : RuleComponent<T, TReturn>
    {
        private readonly bool _nextBool;

        public NullableRule(bool nextBool)
        {
            _nextBool = nextBool;
            Message = "O objeto informado não pode ser nulo.";
        }

        public override RuleOutcome Validate(TReturn objectToValidate)
        {
            // A non-nullable value type is never null here, so an int 0 passes; a null int? fails
            // unless _nextBool is true.
            var isValid = objectToValidate != null || _nextBool;
            var failMessage = string.Format(Message, objectToValidate);
            return BuildOutcome(isValid, failMessage);
        }

        public override bool ShouldContinue(TReturn objectToValidate)
        {
            return !Equals(objectToValidate, null);
        }
    }
}
