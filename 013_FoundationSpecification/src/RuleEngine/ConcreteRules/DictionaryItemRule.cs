/*
 * Two dictionary rules: one passes the whole dictionary to a specification handler over its
 * entries and turns that summary into an outcome; the other runs a predicate on a single entry's
 * value.
 */
using System;
using System.Collections.Generic;
using System.Linq.Expressions;

namespace Foundation.Specification.RuleEngine.ConcreteRules
{
    internal class DictionaryItemRule<T, TKey, TValue> : RuleComponent<T, Dictionary<TKey, TValue>>
    {
        private readonly PropertySpecificationHandler<Dictionary<TKey, TValue>, KeyValuePair<TKey, TValue>> _entrySpecHandler;

        public DictionaryItemRule(PropertySpecificationHandler<Dictionary<TKey, TValue>, KeyValuePair<TKey, TValue>> entrySpecHandler)
        {
            _entrySpecHandler = entrySpecHandler;
        }

        public override RuleOutcome Validate(Dictionary<TKey, TValue> objectToValidate)
        {
            // The outcome reuses the handler summary's Passed flag and RulesDetails, so this rule
            // fails exactly when that handler's validation failed and carries its details along.
            var propertySummary = _entrySpecHandler.Validate(objectToValidate);
            return BuildOutcome(propertySummary.Passed, propertySummary.RulesDetails);
        }
    }

    internal class DictionaryItemValueValidationRule<T, TKey, TValue> : RuleComponent<T, KeyValuePair<TKey, TValue>>
    {
        private readonly Expression<Func<TValue, Boolean>> _validacao;

        public DictionaryItemValueValidationRule(Expression<Func<TValue, Boolean>> validacao)
        {
            _validacao = validacao;
        }

        public override RuleOutcome Validate(KeyValuePair<TKey, TValue> objectToValidate)
        {
            // The expression is compiled again on every call, and only the entry's Value is
            // tested; the key plays no part.
            var sucesso = _validacao.Compile().Invoke(objectToValidate.Value);
            // If Message holds a {0}, it receives the entry's value.
            var msgErro = string.Format(Message, objectToValidate.Value);
            return BuildOutcome(sucesso, msgErro);
        }
    }
}
