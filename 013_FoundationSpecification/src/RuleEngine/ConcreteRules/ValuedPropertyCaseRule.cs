/*
 * Applies an equality check only when a condition on the value itself holds: when it is false the
 * value passes unchecked, otherwise it must equal the expected value, or differ from it when
 * shouldBeEqual is false.
 */
using System;
using System.Linq.Expressions;

namespace Foundation.Specification.RuleEngine.ConcreteRules
{
    internal class ValuedPropertyCaseRule<T, TReturn> : RuleComponent<T, TReturn>
    {
        private readonly Expression<Func<TReturn, Boolean>> _condition;
        private readonly Boolean _shouldBeEqual;
        private readonly TReturn _expectedValue;

        public ValuedPropertyCaseRule(Expression<Func<TReturn, Boolean>> condition, Boolean shouldBeEqual, TReturn expectedValue)
        {
            _condition = condition;
            _shouldBeEqual = shouldBeEqual;
            _expectedValue = expectedValue;
            Message = "O valor real deve corresponder ao valor esperado. Valor esperado: '{0}'.";
        }

        public override RuleOutcome Validate(TReturn objectToValidate)
        {
            var message = string.Format(Message, _expectedValue, objectToValidate);
            // The condition is compiled on every call; with condition v > 0, expected 5 and
            // shouldBeEqual true, -3 passes unchecked, 5 passes and 7 fails.
            var b = _condition.Compile().Invoke(objectToValidate);
            if (!b)
                return BuildOutcome(true); 
            var success = _shouldBeEqual ? 
                Equals(objectToValidate, _expectedValue) : 
                !Equals(objectToValidate, _expectedValue);
            return BuildOutcome(success, message);
        }

        public override bool ShouldContinue(TReturn objectToValidate)
        {
            // Compiles and evaluates the same condition on the value, independently of Validate.
            return _condition.Compile().Invoke(objectToValidate);
        }
    }
}
