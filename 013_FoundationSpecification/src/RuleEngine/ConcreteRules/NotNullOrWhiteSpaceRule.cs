/*
 * Fails on null, empty or whitespace-only strings, so "", " " and "\t" all fail.
 */
namespace Foundation.Specification.RuleEngine.ConcreteRules
{
    internal class NotNullOrWhiteSpaceRule<T> : RuleComponent<T, string>
    {
        public NotNullOrWhiteSpaceRule()
        {
            Message = "O dado informado não pode ser nulo.";
        }

        public override RuleOutcome Validate(string objectToValidate)
        {
            // Any non-whitespace character is enough to pass, as in " a ".
            var success = !string.IsNullOrWhiteSpace(objectToValidate);
            var message = string.Format(Message, objectToValidate);
            return BuildOutcome(success, message);
        }
    }
}
