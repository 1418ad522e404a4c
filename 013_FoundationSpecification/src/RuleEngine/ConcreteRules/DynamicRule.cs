namespace Foundation.Specification.RuleEngine.ConcreteRules
{
    using System;
    using System.Linq.Expressions;

    /// <summary>
    /// Rule driven by a caller-supplied predicate on the property value, compiled once in the
    /// constructor.
    /// </summary>
    internal class DynamicRule<T, TReturn> : RuleComponent<T, TReturn>
    {
        private readonly Func<TReturn, Boolean> _condition;

        public DynamicRule(Expression<Func<TReturn, Boolean>> condition)
        {
            _condition = condition.Compile();
            // As with ClassDynamicRule, {0} receives the delegate, so the message names its type
            // rather than the rule text.
            Message = string.Format("A regra especificada deve ser validada com sucesso. Regra informada: '{0}'.", _condition);
        }

        public override RuleOutcome Validate(TReturn objectToValidate)
        {
            var isValid = _condition.Invoke(objectToValidate);
            var failMessage = string.Format(Message, _condition, objectToValidate);
            return BuildOutcome(isValid, failMessage);
        }
    }
}
