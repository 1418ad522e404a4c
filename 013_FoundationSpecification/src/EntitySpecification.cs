/*
 * Base for a per-type rule set that subclasses fill in through SetupSpecification. Configure
 * empties both rule lists and lets the subclass register property rules via Setup and whole-object
 * rules via Check. It then verifies that declared dependencies name configured properties.
 * IsSatisfiedBy and Validate call the LoadCustomAttributes hook and pass the same lists and
 * dependency handler to a validator. IsSatisfiedBy uses a ShortCircuitValidator and Validate uses
 * an OpenCircuitValidator.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using Foundation.Specification.Exceptions;
using Foundation.Specification.Interfaces;
using Foundation.Specification.Metadata;
using Foundation.Specification.Summaries;
using Foundation.Specification.Validators;

namespace Foundation.Specification
{
    public abstract class EntitySpecification<T> : ISummarySpecification<T>
    {
        /// <summary>
        /// Holds property rule handlers in registration order. This same list instance goes to
        /// dependency verification and to every validator.
        /// </summary>
        private readonly IList<IPropertySpecificationHandler<T>> _propertiesSpecifications;
        private readonly IList<IClassSpecification<T>> _classSpecifications;
        private readonly IDependencyHandler<T> _dependencyHandler;

        public CustomAttributes CustomAttributes { get; private set; }

        protected EntitySpecification()
        {
            _propertiesSpecifications = new List<IPropertySpecificationHandler<T>>();
            _classSpecifications = new List<IClassSpecification<T>>();

            _dependencyHandler = new DependencyHandler<T>();
            CustomAttributes = new CustomAttributes();
        }

        public void Configure()
        {
            // Clearing first makes Configure repeatable: a second call neither trips Setup's
            // duplicate check nor doubles the class rules.
            ClearAllPreviousSpecifications();

            SetupSpecification();

            // Runs after setup so that each dependency is matched against the complete property
            // list.
            _dependencyHandler.VerifyDependencies(_propertiesSpecifications);
        }

        protected abstract void SetupSpecification();

        public IPropertySpecification<T, TReturn> Setup<TReturn>(Expression<Func<T, TReturn>> fieldAccessor)
        {
            // Expressions are compared by their text, not by reference.
            if (_propertiesSpecifications.Any(x => x.FieldAccessor.ToString() == fieldAccessor.ToString()))
            {
                // Parameter names are part of the text, so x => x.Name and y => y.Name count as
                // different properties and are both accepted.
                throw new InvalidOperationException(
                    string.Format("Já foi definido um conjunto de regras para a propriedade '{0}' contida nesta especificação.", fieldAccessor));
            }

            var propertySpecification = new PropertySpecificationHandler<T, TReturn>(fieldAccessor);

            _propertiesSpecifications.Add(propertySpecification);

            // The handler stays in the list, while the caller gets a PropertySpecification
            // wrapping it for adding rules.
            return new PropertySpecification<T, TReturn>(propertySpecification);
        }

        protected EntitySpecification<T> Check(Expression<Func<T, bool>> condition)
        {
            // The shorter overloads fill the missing message and code with string.Empty.
            return Check(condition, string.Empty);
        }

        protected EntitySpecification<T> Check(Expression<Func<T, bool>> condition, string message)
        {
            return Check(condition, message, string.Empty);
        }

        protected EntitySpecification<T> Check(Expression<Func<T, bool>> condition, string message, string code)
        {
            var classSpecification = new ClassSpecification<T>(condition, message, code);

            _classSpecifications.Add(classSpecification);

            // Returning this lets a subclass chain several Check calls.
            return this;
        }

        public SpecificationMetadata GetMetadata()
        {
            var metadata = new SpecificationMetadata();

            var classMetadata = _classSpecifications
                .Select(x => x.GetClassMetadata())
                .ToList();
            
            var propertyMetadata = _propertiesSpecifications
                .Select(x => x.GetPropertyMetadata())
                .ToList();

            metadata.ClassMetadata = classMetadata;
            metadata.PropertyMetadata = propertyMetadata;

            return metadata;
        }

        protected virtual void LoadCustomAttributes() { }

        public virtual IEntityValidationSummary IsSatisfiedBy(T objectToValidate)
        {
            LoadCustomAttributes();

            // A new validator is built on every call, so no validator state carries over between
            // evaluations.
            var validator = new ShortCircuitValidator<T>(null, _dependencyHandler);

            return validator.Validate(objectToValidate, _propertiesSpecifications, _classSpecifications);
        }

        public virtual IEntityValidationSummary Validate(T objectToValidate)
        {
            LoadCustomAttributes();

            var validator = new OpenCircuitValidator<T>(null, _dependencyHandler);

            return validator.Validate(objectToValidate, _propertiesSpecifications, _classSpecifications);
        }

        private void ClearAllPreviousSpecifications()
        {
            _propertiesSpecifications.Clear();
            _classSpecifications.Clear();
        }
    }
}
