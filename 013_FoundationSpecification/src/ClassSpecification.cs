/*
 * Holds one whole-object rule made of a boolean expression plus a message and a code. Validate
 * runs the expression against an object and wraps the outcome in a ClassValidationSummary.
 * GetClassMetadata exposes the message and code without evaluating anything.
 */
using System;
using System.Linq.Expressions;
using Foundation.Core.Utilities;
using Foundation.Specification.Interfaces;
using Foundation.Specification.Metadata;
using Foundation.Specification.Summaries;

namespace Foundation.Specification
{
    internal class ClassSpecification<T> : IClassSpecification<T>
    {
        private readonly Expression<Func<T, bool>> _condition;
        private readonly string _message;
        private readonly string _code;

        public ClassSpecification(Expression<Func<T, bool>> condition, string message, string code)
        {
            _condition = condition;
            _message = message;
            _code = code;
        }

        public ClassValidationSummary Validate(T objectToValidate)
        {
            Contract.Requires<ArgumentNullException>(objectToValidate != null, "objectToValidate");

            // The expression is compiled again on every call. Its boolean result becomes the
            // summary's first argument, next to the stored message and code.
            var invalid = _condition.Compile().Invoke(objectToValidate);

            return new ClassValidationSummary(invalid, _message, _code);
        }

        public ClassSpecificationMetadata GetClassMetadata()
        {
            return new ClassSpecificationMetadata {Message = _message, Code = _code};
        }
    }
}
