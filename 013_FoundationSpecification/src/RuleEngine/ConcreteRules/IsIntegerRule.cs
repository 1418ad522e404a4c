/*
 * Passes when the string parses as a 64-bit long: "42" and " -7 " pass, while "4.2" and values
 * beyond long's range fail.
 */
namespace Foundation.Specification.RuleEngine.ConcreteRules
{
    internal class IsIntegerRule<T> : RuleComponent<T, string>
    {
        public IsIntegerRule()
        {
            Message = "O valor informado deve ser um inteiro.";
        }

        public override RuleOutcome Validate(string objectToValidate)
        {
            long outInteger;
            // Null or empty input makes TryParse return false; the parsed number is discarded.
            var success = long.TryParse(objectToValidate, out outInteger);
            var message = string.Format(Message, objectToValidate);
            return BuildOutcome(success, message);
        }
    }
}
