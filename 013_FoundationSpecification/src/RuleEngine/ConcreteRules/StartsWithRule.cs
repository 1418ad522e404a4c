/*
 * Checks that a string starts with a given prefix, comparing under the current culture and
 * optionally ignoring case.
 */
using System.Globalization;

namespace Foundation.Specification.RuleEngine.ConcreteRules
{
    internal class StartsWithRule<T> : RuleComponent<T, string>
    {
        private readonly string _expectedStringStart;
        private readonly bool _ignoreCase;

        public StartsWithRule(string expectedStringStart, bool ignoreCase)
        {
            _expectedStringStart = expectedStringStart;
            _ignoreCase = ignoreCase;
            Message = "A string informada deve começar com '{0}'.";
        }

        public override RuleOutcome Validate(string objectToValidate)
        {
            // Results follow the thread's CurrentCulture; "ABC" starts with "ab" only when
            // ignoreCase is true, and a null value throws.
            var success = objectToValidate.StartsWith(_expectedStringStart, _ignoreCase, CultureInfo.CurrentCulture);
            var message = string.Format(Message, _expectedStringStart, objectToValidate);
            return BuildOutcome(success, message);
        }
    }
}
