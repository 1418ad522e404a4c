/*
 * A guard rule whose own validation always passes; its condition only decides whether the sibling
 * rules run.
 */
using System;
using System.Linq.Expressions;

namespace Foundation.Specification.RuleEngine.ConcreteRules
{
    internal class CaseRule<T, TReturn> : RuleComponent<T, TReturn>
    {
        private readonly Expression<Func<T, bool>> _condition;

        public CaseRule(Expression<Func<T, bool>> condition)
        {
            _condition = condition;
        }

        public override RuleOutcome Validate(TReturn objectToValidate)
        {
            return BuildOutcome(true);
        }

        public override bool ShouldContinue(TReturn objectToValidate)
        {
            var compiledFunc = _condition.Compile();
            // The condition is evaluated on the ParentObject set by LateBind, not on the value
            // passed in, and the expression is compiled again on every call.
            return compiledFunc.Invoke(ParentObject);
        }
    }
}
