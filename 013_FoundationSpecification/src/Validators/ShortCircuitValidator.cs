namespace Foundation.Specification.Validators
{
    using System;
    using System.Collections.Generic;
    using System.Linq;

    using Interfaces;

    using Summaries;

    /// <summary>
    /// Validator that provides short circuit evaluation of property and class spec validation.
    /// </summary>
    /// <typeparam name="T">Entity type.</typeparam>
    internal class ShortCircuitValidator<T> : EntityValidatorDecorator<T>
    {
        /// <summary>
        /// Dependency handler to verify that all the property dependencies have been validated.
        /// </summary>
        private readonly IDependencyHandler<T> _dependencyHandler;

        /// <summary>
        /// Initializes a new instance of the ShortCircuitValidator class. Decorates the provided object.
        /// </summary>
        /// <param name="decoratedValidator">Object to be decorated.</param>
        /// <param name="dependencyHandler">Dependency handler to be used for verification.</param>
        public ShortCircuitValidator(IEntityValidator<T> decoratedValidator, IDependencyHandler<T> dependencyHandler)
            : base(decoratedValidator)
        {
            _dependencyHandler = dependencyHandler;
        }

        /// <summary>
        /// The entity validation entry point. Performs all the property and class specification validations on the provided object.
        /// If any of the properties dependencies failed evaluation, the current one will not be evaluated.
        /// </summary>
        /// <param name="objectToValidate">Entity to be validated.</param>
        /// <param name="propertiesSpecifications">Entity property specifications.</param>
        /// <param name="classSpecifications">Entity class specifications.</param>
        /// <returns>Entity summary.</returns>
        public override IEntityValidationSummary Validate(T objectToValidate, IList<IPropertySpecificationHandler<T>> propertiesSpecifications, IList<IClassSpecification<T>> classSpecifications)
        {
            // The lists are copied so that moving specs to the end during reordering never changes
            // the caller's list.
            var propertiesList = new List<IPropertySpecificationHandler<T>>(propertiesSpecifications);
            var propertiesSummaries = new List<PropertyValidationSummary>();
            var classSummaries = new List<ClassValidationSummary>();
            // Property specs run in dependency order, and evaluation stops at the first failure.
            // Class specs run only once every property has passed.
            for (var i = 0; i < propertiesList.Count; i++)
            {
                var propSpec = propertiesList[i];

                //property spec contains unevaluated dependencies, spec will be added at the end of the list
                if (_dependencyHandler.PropertyContainsUnevaluatedDependencies(propSpec, propertiesSummaries))
                {
                    propertiesList.Remove(propSpec);
                    propertiesList.Add(propSpec);
                    i--;
                    continue;
                }

                // The accessor is bound to this entity before its dependencies are inspected or
                // the spec is validated.
                propSpec.LateBind(objectToValidate);

                var dependencies = propSpec.Dependencies;
                // First() expects a summary for every dependency name. The unevaluated-dependency
                // check above is what ensures one exists here.
                var dependencySummaries = dependencies.Select(x => propertiesSummaries.First(y => y.PropertyName == x));

                // A property whose dependency failed is recorded as failed with no rule outcomes,
                // and validation stops there without running its own rules.
                if (AnyDependencyFailed(dependencySummaries))
                {
                    propertiesSummaries.Add(new PropertyValidationSummary(propSpec.PropertyName, false, new List<RuleEngine.RuleOutcome>()));

                    return new EntityValidationSummary(false, propertiesSummaries, classSummaries);
                }

                // This summary is appended before the pass check, so a failing property still
                // appears in the returned summaries.
                var summary = propSpec.Validate(objectToValidate);

                propertiesSummaries.Add(summary);

                if (!summary.Passed)
                {
                    return new EntityValidationSummary(false, propertiesSummaries, classSummaries);
                }
            }

            // Class specs run in list order. A failed one is still recorded before the early
            // return, and later class specs are skipped.
            foreach (var classSpecification in classSpecifications)
            {
                var classResult = classSpecification.Validate(objectToValidate);
                classSummaries.Add(classResult);

                if (!classResult.Passed)
                {
                    return new EntityValidationSummary(false, propertiesSummaries, classSummaries);
                }
            }

            // With no property or class specs, the result is a passing summary with empty lists.
            return new EntityValidationSummary(true, propertiesSummaries, classSummaries);
        }

        /// <summary>
        /// Verifies whether any of the provided summaries contains failed validation.
        /// </summary>
        /// <param name="dependencySummaries">Summaries to be checked.</param>
        /// <returns>True if there is at least one failed summary, otherwise false.</returns>
        private static bool AnyDependencyFailed(IEnumerable<PropertyValidationSummary> dependencySummaries)
        {
            return dependencySummaries.Any(x => !x.Passed);
        }
    }
}
