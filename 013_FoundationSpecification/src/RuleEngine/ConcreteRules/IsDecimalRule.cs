/*
 * Passes when the string parses as a decimal with TryParse's default number style and the current
 * culture, such as "3.5" where "." is the decimal separator.
 */
namespace Foundation.Specification.RuleEngine.ConcreteRules
{
    internal class IsDecimalRule<T> : RuleComponent<T, string>
    {
        public IsDecimalRule()
        {
            Message = "O valor informado deve ser um decimal.";
        }

        public override RuleOutcome Validate(string objectToValidate)
        {
            decimal outInteger;
            // Null or empty input makes TryParse return false, so the rule fails; the parsed value
            // is discarded.
            var success = decimal.TryParse(objectToValidate, out outInteger);
            var message = string.Format(Message, objectToValidate);
            return BuildOutcome(success, message);
        }
    }
}
