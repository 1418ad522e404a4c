/*
 * Lets a specification written for a concrete entity type be used where a specification over a
 * bounded-context interface is expected. It downcasts each object and hands both calls to the
 * wrapped specification.
 */
using Foundation.Core;
using Foundation.Specification.Interfaces;
using Foundation.Specification.Summaries;

namespace Foundation.Metadata.Specification
{
    class BoundedContextSpecification<TBoundedContext, TEntity> : ISummarySpecification<TBoundedContext>
		where TBoundedContext : IBoundedContext
		where TEntity : EntityBase, TBoundedContext
	{
		readonly ISummarySpecification<TEntity> _internalSpecification;

		public BoundedContextSpecification(ISummarySpecification<TEntity> internalSpecification)
		{
			_internalSpecification = internalSpecification;
		}

		public IEntityValidationSummary IsSatisfiedBy(TBoundedContext objectToValidate)
		{
			// The cast throws if the object is not a TEntity, and the wrapped specification's
			// summary is returned unchanged.
			return _internalSpecification.IsSatisfiedBy((TEntity)objectToValidate);
		}

		public IEntityValidationSummary Validate(TBoundedContext objectToValidate)
		{
			return _internalSpecification.Validate((TEntity)objectToValidate);
		}
	}
}
