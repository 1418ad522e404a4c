using System;
using System.Collections.Generic;
using System.Linq.Expressions;
using Foundation.Specification.Interfaces;
using Foundation.Specification.RuleEngine.ConcreteRules;

namespace Foundation.Specification.Extensions
{
    /// <summary>
    /// Rule helpers for dictionary properties.
    /// </summary>
    public static class CollectionPropertiesSpecificationExtensions
    {
        /// <summary>
        /// The validacoes callback declares rules for every key-value pair. The dictionary's own
        /// specification becomes the parent type of those rules.
        /// </summary>
        public static IPropertySpecification<T, Dictionary<TKey, TValue>> ForEach
            <T, TKey, TValue>
            (this IPropertySpecification<T, Dictionary<TKey, TValue>> spec,
             Action<IPropertySpecification<Dictionary<TKey, TValue>, KeyValuePair<TKey, TValue>>> validacoes)
            where T : class
        {
            // The rule keeps the parent spec and the callback. The item rules are applied when the
            // rule runs.
            var rule = new DictionaryForEachRule<T, TKey, TValue>(spec, validacoes);
            
            return spec.AddRule(rule);
        }

        /// <summary>
        /// Adds a validation rule to check the key of every item in the dictionary.
        /// </summary>
        /// <typeparam name="TKey">The type of the key.</typeparam>
        /// <typeparam name="TValue">The type of the value.</typeparam>
        /// <param name="spec">The specification.</param>
        /// <param name="validacao">The validacao.</param>
        public static IPropertySpecification<Dictionary<TKey, TValue>, KeyValuePair<TKey, TValue>> ValidarChave
            <TKey, TValue>(
                this IPropertySpecification<Dictionary<TKey, TValue>, KeyValuePair<TKey, TValue>> spec,
                Expression<Func<TKey, bool>> validacao)
        {
            // Only the key of each pair is passed to the expression.
            var rule = new DictionaryItemKeyValidationRule<Dictionary<TKey, TValue>, TKey, TValue>(validacao);
            
            return spec.AddRule(rule);
        }

        /// <summary>
        /// Adds a validation rule to check the value of every item in the dictionary.
        /// </summary>
        /// <typeparam name="TKey">The type of the key.</typeparam>
        /// <typeparam name="TValue">The type of the value.</typeparam>
        /// <param name="spec">The specification.</param>
        /// <param name="validacao">The validacao.</param>
        public static IPropertySpecification<Dictionary<TKey, TValue>, KeyValuePair<TKey, TValue>> ValidarValor
            <TKey, TValue>(
                this IPropertySpecification<Dictionary<TKey, TValue>, KeyValuePair<TKey, TValue>> spec,
                Expression<Func<TValue, bool>> validacao)
        {
            // Only the value of each pair is passed to the expression.
            var rule = new DictionaryItemValueValidationRule<Dictionary<TKey, TValue>, TKey, TValue>(validacao);
            
            return spec.AddRule(rule);
        }
    }
}
