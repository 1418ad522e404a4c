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
            // {0} receives the expression, so the message shows the rule text rather than the
            // delegate type; its braces are doubled because Validate formats Message again.
            Message = string.Format("A regra especificada deve ser validada com sucesso. Regra informada: '{0}'.",
                                    condition.ToString().Replace("{", "{{").Replace("}", "}}"));
        }

        public override RuleOutcome Validate(TReturn objectToValidate)
        {
            var isValid = _condition.Invoke(objectToValidate);
            var failMessage = string.Format(Message, _condition, objectToValidate);
            return BuildOutcome(isValid, failMessage);
        }
    }
}
