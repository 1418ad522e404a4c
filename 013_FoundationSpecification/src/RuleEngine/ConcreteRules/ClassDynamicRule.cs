using System;
using System.Linq.Expressions;

namespace Foundation.Specification.RuleEngine.ConcreteRules
{
    /// <summary>
    /// Rule whose condition runs against the parent object, so it can check across several
    /// properties while attached to one.
    /// </summary>
    internal class ClassDynamicRule<T, TReturn> : RuleComponent<T, TReturn>
    {
        private readonly Func<T, Boolean> _condition;

        public ClassDynamicRule(Expression<Func<T, Boolean>> condition)
        {
            _condition = condition.Compile();
            // The expression text, not the compiled delegate, is formatted here, so the message
            // shows the rule itself; its braces are doubled because Validate formats Message again.
            Message = string.Format("A regra informada deve ser validada com sucesso. Regra informada: '{0}'.",
                                    condition.ToString().Replace("{", "{{").Replace("}", "}}"));
        }

        public override RuleOutcome Validate(TReturn objectToValidate)
        {
            var isValid = _condition.Invoke(ParentObject);
            var failMessage = string.Format(Message, _condition);
            return BuildOutcome(isValid, failMessage);
        }
    }
}
