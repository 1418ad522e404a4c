/*
 * Never fails on its own; its only effect is ShouldContinue, which returns the condition's result
 * for the value.
 */
using System;
using System.Linq.Expressions;

namespace Foundation.Specification.RuleEngine.ConcreteRules
{
    internal class PropertyCaseRule<T, TReturn> : RuleComponent<T, TReturn>
    {
        private readonly Expression<Func<TReturn, Boolean>> _condition;

        public PropertyCaseRule(Expression<Func<TReturn, Boolean>> condition)
        {
            _condition = condition;
        }

        public override RuleOutcome Validate(TReturn objectToValidate)
        {
            return BuildOutcome(true);
        }

        public override bool ShouldContinue(TReturn objectToValidate)
        {
            // The expression is compiled again on every call, and any exception from the condition
            // propagates.
            return _condition.Compile().Invoke(objectToValidate);
        }
    }
}
