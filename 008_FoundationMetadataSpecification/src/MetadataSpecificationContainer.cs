/*
 * Exposes a specification container for a concrete entity type as a container over its
 * bounded-context interface. Metadata, IsSpecified and custom attribute calls pass straight
 * through. Validation calls downcast the object to TEntity first. GetSpecificationForAction wraps
 * the inner specification in a BoundedContextSpecification so it accepts the interface type.
 */
using Foundation.Core;
using Foundation.Metadata.Entities;
using Foundation.Specification;
using Foundation.Specification.Interfaces;
using Foundation.Specification.Metadata;
using Foundation.Specification.Summaries;

namespace Foundation.Metadata.Specification
{
	public class MetadataSpecificationContainer<TBoundedContext, TEntity> : ISpecificationContainer<TBoundedContext> where TBoundedContext : IBoundedContext where TEntity : EntityBase, TBoundedContext
	{
		readonly ISpecificationContainer<TEntity> _internalContainer;

		public MetadataSpecificationContainer(ISpecificationContainer<TEntity> internalContainer)
		{
			_internalContainer = internalContainer;
		}

		public SpecificationMetadata GetMetadata(string actionName)
		{
			return _internalContainer.GetMetadata(actionName);
		}

		public ISpecification<TBoundedContext> GetSpecificationForAction(string actionName)
		{
			// The wrapper needs a summary specification; if the inner one is not, the `as` cast
			// passes null.
			return new BoundedContextSpecification<TBoundedContext, TEntity>(_internalContainer.GetSpecificationForAction(actionName) as ISummarySpecification<TEntity>);
		}

		public IEntityValidationSummary IsSatisfiedBy(string actionName, TBoundedContext objectToValidate)
		{
			// This is a direct cast, so an object that is not a TEntity raises
			// InvalidCastException before the inner container is reached.
			return _internalContainer.IsSatisfiedBy(actionName, (TEntity)objectToValidate);
		}

		public IEntityValidationSummary Validate(string actionName, TBoundedContext objectToValidate)
		{
			return _internalContainer.Validate(actionName, (TEntity)objectToValidate);
		}

		public bool IsSpecified(string actionName)
		{
			return _internalContainer.IsSpecified(actionName);
		}

		public void SetCustomAttribute<TValueType>(string actionName, string objectKey, TValueType value)
		{
			_internalContainer.SetCustomAttribute(actionName, objectKey, value);
		}
	}
}
