/*
 * Base decorator for entity validators: by default Validate passes all three arguments unchanged
 * to the wrapped validator and returns its summary, and subclasses override it to change that
 * behaviour.
 */
using System.Collections.Generic;
using Foundation.Specification.Interfaces;
using Foundation.Specification.Summaries;

namespace Foundation.Specification.Validators
{
    internal abstract class EntityValidatorDecorator<T> : IEntityValidator<T>
    {
        private readonly IEntityValidator<T> _decoratedValidator;

        protected EntityValidatorDecorator(IEntityValidator<T> decoratedValidator)
        {
            _decoratedValidator = decoratedValidator;
        }

        public virtual IEntityValidationSummary Validate(
            T objectToValidate, 
            IList<IPropertySpecificationHandler<T>> propertiesSpecifications,
            IList<IClassSpecification<T>> classSpecifications)
        {
            // The wrapped validator is used as given; nothing here checks it for null.
            return _decoratedValidator.Validate(objectToValidate, propertiesSpecifications, classSpecifications);
        }
    }
}
