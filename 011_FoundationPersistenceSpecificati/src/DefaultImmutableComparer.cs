using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;

using Foundation.Core.Utilities;
using Foundation.Specification.RuleEngine.ConcreteRules;
using Foundation.Specification.Summaries;
using Foundation.Specification.Interfaces;

namespace Foundation.Persistence.Specification
{
    /// <summary>
    /// Comparador padrão de entidades imutáveis.
    /// </summary>
    /// <typeparam name="T">Tipo da entidade a ser verificada as mudanças.</typeparam>
    public class DefaultImmutableComparer<T> : IImmutableComparer<T>
    {
        #region IImmutableComparer<T> Members

        /// <summary>
        /// Comparar as entidades e verificar se alguma propriedade foi alterada levando em
        /// consideração as propriedades marcadas com ImmutableAttribute.
        /// </summary>
        /// <param name="databaseEntity">Entidade proveniente do repositório.</param>
        /// <param name="userEntity">Entidade proveniente do usuário.</param>
        /// <returns>Sumário de validação.</returns>
        public IEntityValidationSummary Compare(T databaseEntity, T userEntity)
        {
            // Both entities are required because every public property of T is read from each one,
            // so a null on either side would fail during reflection.
            Contract.Requires<ArgumentNullException>(!object.Equals(databaseEntity, null), "A entidade proveniente do repositório não pode ser nula ou vazia.");
            Contract.Requires<ArgumentNullException>(!object.Equals(userEntity, null), "A nova entidade não pode ser nula ou vazia.");

            // This takes all public properties of T, not only those marked ImmutableAttribute, so
            // any change to any readable property makes the comparison fail.
            var typeProperties = typeof(T).GetProperties();

            var propertiesSummaries = new List<PropertyValidationSummary>();

            foreach (var propertyInfo in typeProperties)
            {
                var databaseEntityPropertyValue = propertyInfo.GetValue(databaseEntity, null);
                var userEntityPropertyValue = propertyInfo.GetValue(userEntity, null);

                // The stored value is the reference the rule checks against, and the incoming
                // value is what gets validated.
                var compareRule = new CompareRule<T>(databaseEntityPropertyValue);
                var ruleOutcome = compareRule.Validate(userEntityPropertyValue);
                var propertyValidationSummary = new PropertyValidationSummary(
                    propertyInfo.Name,
                    ruleOutcome.Passed,
                    new List<Foundation.Specification.RuleEngine.RuleOutcome>() { ruleOutcome });

                propertiesSummaries.Add(propertyValidationSummary);
            }

            // The entity passes only when every property passes. If T has no public properties,
            // All returns true and the comparison passes.
            return new EntityValidationSummary(
                propertiesSummaries.All(x => x.Passed),
                propertiesSummaries,
                new List<ClassValidationSummary>());
        }

        #endregion
    }
}
