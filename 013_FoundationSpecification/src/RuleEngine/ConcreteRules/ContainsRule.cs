/*
 * Checks that a string contains a given substring, optionally ignoring case, and builds an outcome
 * whose message names the expected text.
 */
namespace Foundation.Specification.RuleEngine.ConcreteRules
{
    internal class ContainsRule<T> : RuleComponent<T, string>
    {
        private readonly string _expectedContent;
        private readonly bool _ignoreCase;

        public ContainsRule(string expectedContent, bool ignoreCase)
        {
            _expectedContent = expectedContent;
            _ignoreCase = ignoreCase;
            Message = "A string informada deve conter '{0}'.";
        }

        public override RuleOutcome Validate(string objectToValidate)
        {
            // With ignoreCase both sides are lowered under the current culture before an ordinal
            // Contains, so "ABC" contains "bc" only when ignoreCase is true; a null value throws.
            var success = _ignoreCase ? objectToValidate.ToLower().Contains(_expectedContent.ToLower()) : 
                objectToValidate.Contains(_expectedContent);
            var message = string.Format(Message, _expectedContent, objectToValidate);
            return BuildOutcome(success, message);
        }
    }
}
