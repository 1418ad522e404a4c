/*
 * Checks a string's length against an inclusive range and exposes the maximum length as
 * column-size metadata through IColumnSizeProvider.
 */
using Foundation.Specification.Metadata;

namespace Foundation.Specification.RuleEngine.ConcreteRules
{
    internal class LengthRule<T> : RuleComponent<T, string>, IColumnSizeProvider
    {
        private readonly int _maxLength;
        private readonly int _minLength;

        public LengthRule(int minLength, int maxLength)
        {
            _minLength = minLength;
            _maxLength = maxLength;
            Message = string.Format("A string informada deve possuir um tamanho entre '{0}' e '{1}' caracteres.", minLength, maxLength);
        }

        public override RuleOutcome Validate(string objectToValidate)
        {
            // Null or empty always fails, even when minLength is 0; with 2 and 5, "ab" and "abcde"
            // pass while "a" and "abcdef" fail.
            var success = !string.IsNullOrEmpty(objectToValidate) && 
                objectToValidate.Length >= _minLength && objectToValidate.Length <= _maxLength;

            var message = string.Format(Message, _minLength, _maxLength, objectToValidate);
            return BuildOutcome(success, message);
        }

        /// <summary>
        /// The column size is _maxLength, paired with the "StringLength" type returned by
        /// GetAttributeType.
        /// </summary>
        public int GetColumnSize()
        {
            return _maxLength;
        }

        public string GetAttributeType()
        {
            return "StringLength";
        }
    }
}
