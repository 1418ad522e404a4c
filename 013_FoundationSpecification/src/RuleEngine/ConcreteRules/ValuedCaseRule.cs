/*
 * Applies an equality check only when a condition on ParentObject holds: when it is false the
 * value passes unchecked, otherwise it must equal the expected value, or differ from it when
 * shouldBeEqual is false. ShouldContinue returns that same condition.
 */
using System;
using System.Linq.Expressions;

namespace Foundation.Specification.RuleEngine.ConcreteRules
{
    internal class ValuedCaseRule<T, TReturn> : RuleComponent<T, TReturn>
    {
        private readonly Expression<Func<T, Boolean>> _condition;
        private readonly Boolean _shouldBeEqual;
        private readonly TReturn _expectedValue;

        public ValuedCaseRule(Expression<Func<T, Boolean>> condition, Boolean shouldBeEqual, TReturn expectedValue)
        {
            _condition = condition;
            _shouldBeEqual = shouldBeEqual;
            _expectedValue = expectedValue;
            // Message keeps {0}; Validate fills it with the expected value.
            Message = "O valor real deve corresponder ao valor esperado. Valor esperado: '{0}'.";
        }

        public override RuleOutcome Validate(TReturn objectToValidate)
        {
            var message = string.Format(Message, _expectedValue, objectToValidate);
            // The condition is compiled on every call and evaluated against ParentObject, not
            // against the value passed in.
            var b = _condition.Compile().Invoke(ParentObject);
            if (!b)
                return BuildOutcome(true);
            // Equals(object, object) handles nulls; with expected "X" and shouldBeEqual false, "X"
            // fails and "Y" passes.
            var success = _shouldBeEqual ?
                Equals(objectToValidate, _expectedValue) :
                !Equals(objectToValidate, _expectedValue);
            return BuildOutcome(success, message);
        }

        public override bool ShouldContinue(TReturn objectToValidate)
        {
            // Compiles and evaluates the condition again, independently of Validate.
            return _condition.Compile().Invoke(ParentObject);
        }
    }
}
