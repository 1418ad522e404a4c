/*
 * Checks that a string ends with a given suffix, comparing under the current culture and
 * optionally ignoring case.
 */
using System.Globalization;

namespace Foundation.Specification.RuleEngine.ConcreteRules
{
    internal class EndsWithRule<T> : RuleComponent<T, string>
    {
        private readonly string _expectedStringEnd;
        private readonly bool _ignoreCase;

        public EndsWithRule(string expectedStringEnd, bool ignoreCase)
        {
            _expectedStringEnd = expectedStringEnd;
            _ignoreCase = ignoreCase;
            Message = "A string informada deve terminar com '{0}'.";
        }

        public override RuleOutcome Validate(string objectToValidate)
        {
            // Results follow the thread's CurrentCulture; "FILE.TXT" ends with ".txt" only when
            // ignoreCase is true, and a null value throws.
            bool success = objectToValidate.EndsWith(_expectedStringEnd, _ignoreCase, CultureInfo.CurrentCulture);
            var message = string.Format(Message, _expectedStringEnd, objectToValidate);
            return BuildOutcome(success, message);
        }
    }
}
