/*
 * Validates an entity in two parts. Property handlers run in an order driven by their
 * dependencies: a handler whose dependencies have no summary yet is moved to the end of the list,
 * and one whose dependency failed gets a failed summary with no details instead of running its
 * rules. Class specifications then run on the whole object. The entity passes only if every
 * property and class summary passed.
 */
using System.Collections.Generic;
using System.Linq;
using Foundation.Specification.Interfaces;
using Foundation.Specification.RuleEngine;
using Foundation.Specification.Summaries;

namespace Foundation.Specification.Validators
{
    internal class OpenCircuitValidator<T> : EntityValidatorDecorator<T>
    {
        private readonly IDependencyHandler<T> _dependencyHandler;

        public OpenCircuitValidator(IEntityValidator<T> decoratedValidator, IDependencyHandler<T> dependencyHandler)
            : base(decoratedValidator)
        {
            _dependencyHandler = dependencyHandler;
        }

        public override IEntityValidationSummary Validate(
            T objectToValidate, 
            IList<IPropertySpecificationHandler<T>> propertiesSpecifications, 
            IList<IClassSpecification<T>> classSpecifications)
        {
            // Both lists are materialized with ToList, so every class specification runs even when
            // a property has already failed.
            var propertyValidationSummary = ValidateProperties(objectToValidate, propertiesSpecifications).ToList();
            var classValidationSummary = ValidateClass(objectToValidate, classSpecifications).ToList();
            var passed = propertyValidationSummary.All(x => x.Passed) && classValidationSummary.All(x => x.Passed);
            return new EntityValidationSummary(passed, propertyValidationSummary, classValidationSummary);
        }

        private IEnumerable<ClassValidationSummary> ValidateClass(
            T objectToValidate, 
            IEnumerable<IClassSpecification<T>> classSpecifications)
        {
            return classSpecifications.Select(
                classSpecification => classSpecification.Validate(objectToValidate));
        }

        private IEnumerable<PropertyValidationSummary> ValidateProperties(
            T objectToValidate, 
            IEnumerable<IPropertySpecificationHandler<T>> propertiesSpecifications)
        {
            var summaries = new List<PropertyValidationSummary>();
            // Copies the handlers so the reordering below does not touch the caller's list.
            var properties = new List<IPropertySpecificationHandler<T>>(propertiesSpecifications);

            for (var i = 0; i < properties.Count; i++)
            {
                var p = properties[i];
                if (_dependencyHandler.PropertyContainsUnevaluatedDependencies(p, summaries))
                {
                    // Remove and Add move the handler to the end, and i-- makes the next pass look
                    // at the handler that has moved into this slot; for A depending on B in [A,
                    // B], the list becomes [B, A], so B is validated first and then A.
                    properties.Remove(p);
                    properties.Add(p);
                    i--;
                    continue;
                }

                // LateBind receives the object before Dependencies is read.
                p.LateBind(objectToValidate);
                var dependencies = p.Dependencies;
                // First throws InvalidOperationException if a named dependency has no summary yet.
                var dependencyResult = dependencies.Select(
                    x => summaries.First(y => y.PropertyName == x).Passed);

                if (AnyDependencyFailed(dependencyResult))
                {
                    // The failed summary has an empty RuleOutcome list, so it shows the property
                    // failed without any rule details.
                    summaries.Add(new PropertyValidationSummary(p.PropertyName, false, 
                        new List<RuleOutcome>()));
                }
                else
                {
                    summaries.Add(p.Validate(objectToValidate));
                }
            }

            return summaries;
        }

        private static bool AnyDependencyFailed(IEnumerable<bool> dependencyResult)
        {
            // A property with no dependencies yields an empty sequence, Any returns false, and its
            // rules run normally.
            return dependencyResult.Any(x => !x);
        }
    }
}
