/*
 * Fails on a null or zero-length string; whitespace-only text such as " " passes.
 */
namespace Foundation.Specification.RuleEngine.ConcreteRules
{
    internal class NotNullOrEmptyRule<T> : RuleComponent<T, string>
    {
        public NotNullOrEmptyRule()
        {
            Message = "O dado informado não pode ser nulo nem vazio.";
        }

        public override RuleOutcome Validate(string objectToValidate)
        {
            var success = !string.IsNullOrEmpty(objectToValidate);
            // Message has no placeholders, so Format returns it as it is.
            var message = string.Format(Message, objectToValidate);
            return BuildOutcome(success, message);
        }
    }
}
