/*
 * Validates each entry of a dictionary property with rules that a caller-supplied callback sets up
 * for that entry. On every Validate call the dictionary is copied into an array, and one
 * specification per index is built over that array and passed to the callback. A
 * DictionaryItemRule for each index is then added to Rules before the base composite runs its
 * defining rule and then every child. DictionaryItemKeyValidationRule checks the key of one entry
 * and returns the key with its outcome.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using Foundation.Specification.Interfaces;

namespace Foundation.Specification.RuleEngine.ConcreteRules
{
    internal class DictionaryForEachRule<T, TKey, TValue> : RuleComposite<T, Dictionary<TKey, TValue>>
        where T : class
    {
        private readonly IPropertySpecification<T, Dictionary<TKey, TValue>> _spec;
        readonly Action<IPropertySpecification<Dictionary<TKey, TValue>, KeyValuePair<TKey, TValue>>> _validacoes;
        private readonly List<DictionaryItemRule<T, TKey, TValue>> _itemRules = new List<DictionaryItemRule<T, TKey, TValue>>();

        /// <summary>
        /// The OptmistRule passed to base is the defining rule the composite runs first; the
        /// per-entry rules are added only during Validate.
        /// </summary>
        public DictionaryForEachRule(IPropertySpecification<T, Dictionary<TKey, TValue>> spec,
                                     Action<IPropertySpecification<Dictionary<TKey, TValue>, KeyValuePair<TKey, TValue>>> validacoes)
            : base(new OptmistRule<T, Dictionary<TKey, TValue>>())
        {
            _spec = spec;
            _validacoes = validacoes;
        }

        public override RuleOutcome Validate(Dictionary<TKey, TValue> objectToValidate)
        {
            var dicitonaryValueArray = objectToValidate.ToArray();
            // Only rules recorded in _itemRules are removed, so rules added to Rules by other
            // means stay in place.
            foreach (var itemRule in _itemRules)
                Rules.Remove(itemRule);
            _itemRules.Clear();
            var arrayConstantExpression = Expression.Constant(dicitonaryValueArray);

            for (var i = 0; i < objectToValidate.Count; i++)
            {
                // Each lambda ignores its dictionary parameter and reads index i of the captured
                // array. For a dictionary of 3 entries, indices 0, 1 and 2 each yield one fixed
                // KeyValuePair from this call's copy.
                var arrayIndexExpression = Expression.ArrayIndex(arrayConstantExpression, Expression.Constant(i));
                var arrayIndexLambdaExpression = Expression.Lambda<Func<Dictionary<TKey, TValue>, KeyValuePair<TKey, TValue>>>(arrayIndexExpression, Expression.Parameter(typeof(Dictionary<TKey, TValue>)));

                var arrayHandler = new PropertySpecificationHandler<Dictionary<TKey, TValue>, KeyValuePair<TKey, TValue>>(arrayIndexLambdaExpression);
                var spec = new PropertySpecification<Dictionary<TKey, TValue>, KeyValuePair<TKey, TValue>>(arrayHandler);

                // Every entry reports under the dictionary property's name rather than a name of
                // its own.
                arrayHandler.PropertyName = _spec.PropertyName;

                _validacoes(spec);

                // Entry rules from an earlier Validate call are removed at the start of each call.
                var itemRule = new DictionaryItemRule<T, TKey, TValue>(arrayHandler);
                _itemRules.Add(itemRule);
                Rules.Add(itemRule);
            }

            return base.Validate(objectToValidate);
        }
    }

    internal class DictionaryItemKeyValidationRule<T, TKey, TValue> : RuleComponent<T, KeyValuePair<TKey, TValue>>
    {
        private readonly Expression<Func<TKey, bool>> _validacao;

        public DictionaryItemKeyValidationRule(Expression<Func<TKey, bool>> validacao)
        {
            _validacao = validacao;
        }

        public override RuleOutcome Validate(KeyValuePair<TKey, TValue> objectToValidate)
        {
            // The key predicate is compiled again on each call and sees only the key; Message is
            // formatted with the key as {0}.
            var compiledFunc = _validacao.Compile();
            var result = compiledFunc.Invoke(objectToValidate.Key);
            var message = string.Format(Message, objectToValidate.Key);

            return new DictionaryKeyRuleOutcome<TKey>(objectToValidate.Key, result, Code, message);
        }
    }
}
