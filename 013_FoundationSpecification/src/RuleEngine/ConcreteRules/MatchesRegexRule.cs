/*
 * Checks that a string matches a regular expression pattern kept as text.
 */
using System.Text.RegularExpressions;

namespace Foundation.Specification.RuleEngine.ConcreteRules
{
    internal class MatchesRegexRule<T> : RuleComponent<T, string>
    {
        private readonly string _regexPattern;

        public MatchesRegexRule(string regexPattern)
        {
            _regexPattern = regexPattern;
            Message = "O valor informado deve corresponder ao padrão '{0}'.";
        }

        public override RuleOutcome Validate(string objectToValidate)
        {
            // IsMatch finds a match anywhere, so "\d+" accepts "ab12" unless anchored with ^ and
            // $; a null value or an invalid pattern throws here, not in the constructor.
            var success = Regex.IsMatch(objectToValidate, _regexPattern);
            var message = string.Format(Message, _regexPattern, objectToValidate);
            return BuildOutcome(success, message);
        }
    }
}
