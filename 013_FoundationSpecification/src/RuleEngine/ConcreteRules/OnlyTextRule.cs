/*
 * Passes when a string contains no decimal digit character.
 */
using System.Text.RegularExpressions;

namespace Foundation.Specification.RuleEngine.ConcreteRules
{
    internal class OnlyTextRule<T> : RuleComponent<T, string>
    {
        public OnlyTextRule()
        {
            Message = "O valor informato não pode conter números.";
        }

        public override RuleOutcome Validate(string objectToValidate)
        {
            // \D matches any non-digit and * allows zero characters, so "" passes and "ab1" fails;
            // a null value throws.
            var success = Regex.IsMatch(objectToValidate, @"^[\D]*$");
            var message = string.Format(Message, objectToValidate);
            return BuildOutcome(success, message);
        }
    }
}
