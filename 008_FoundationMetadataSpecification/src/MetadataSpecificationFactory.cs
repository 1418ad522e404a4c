/*
 * Redirects specification lookups and validation for entity types that map to a bounded-context
 * type, per IsBoundedContext, to the matching generic static methods on SpecificationContext,
 * which are closed over that bounded-context type by reflection. Any other type falls through to
 * the base SpecificationFactory. Validation results are copied into a new EntityValidationSummary.
 * Specifications are wrapped in a MetadataSpecificationContainer typed over both the requested
 * type and the bounded-context type.
 */
namespace Foundation.Metadata.Specification
{
    using Foundation.Specification;
    using Foundation.Specification.Summaries;
    using System;

    internal class MetadataSpecificationFactory : SpecificationFactory
    {
        public override Boolean IsSpecified<T>(String actionName)
        {
            var entityType = typeof(T);
            var boundedContextType = default(Type);

            // IsBoundedContext yields the type to delegate to through its out parameter; when it
            // returns false, the base factory handles T instead.
            if (entityType.IsBoundedContext(out boundedContextType))
            {
                // The bounded-context type is known only at run time, so the method is found by
                // name and closed over it here; invoking with a null target means
                // SpecificationContext.IsSpecified must be static.
                var method = typeof(SpecificationContext).GetMethod("IsSpecified").MakeGenericMethod(boundedContextType);

                return (bool)method.Invoke(null, new Object[] { actionName });
            }

            return base.IsSpecified<T>(actionName);
        }

        public override IEntityValidationSummary IsSatisfiedBy<T>(String actionName, T objectToValidate)
        {
            var entityType = typeof(T);
            var boundedContextType = default(Type);

            if (entityType.IsBoundedContext(out boundedContextType))
            {
                // The object is passed as is when it already is an instance of the bounded-context
                // type; otherwise Convert.ChangeType attempts a conversion, which throws when none
                // exists.
                var specifiedObject = boundedContextType.IsInstanceOfType(objectToValidate)
                                ? (Object)objectToValidate
                                : Convert.ChangeType(objectToValidate, boundedContextType);
                var method = typeof(SpecificationContext)
                                .GetMethod("IsSatisfiedBy").MakeGenericMethod(boundedContextType);

                // The returned summary is read through dynamic, so Passed, PropertySummaries and
                // ClassSummaries are bound at run time and a missing member fails only when it is
                // accessed.
                dynamic temporarySummary = method.Invoke(null, new Object[] { actionName, specifiedObject });

                return new EntityValidationSummary(
                    temporarySummary.Passed,
                    temporarySummary.PropertySummaries,
                    temporarySummary.ClassSummaries);
            }

            return base.IsSatisfiedBy<T>(actionName, objectToValidate);
        }

        public override IEntityValidationSummary Validate<T>(String actionName, T objectToValidate)
        {
            var entityType = typeof(T);
            var boundedContextType = default(Type);

            if (entityType.IsBoundedContext(out boundedContextType))
            {
                var specifiedObject = boundedContextType.IsInstanceOfType(objectToValidate)
                                ? (Object)objectToValidate
                                : Convert.ChangeType(objectToValidate, boundedContextType);
                var method = typeof(SpecificationContext).GetMethod("Validate")
                                .MakeGenericMethod(boundedContextType);

                dynamic summary = method.Invoke(null, new Object[] { actionName, specifiedObject });

                return new EntityValidationSummary(
                    summary.Passed,
                    summary.PropertySummaries,
                    summary.ClassSummaries);
            }

            return base.Validate<T>(actionName, objectToValidate);
        }

        public override ISpecificationContainer<T> GetSpecificationFor<T>()
        {
            var entityType = typeof(T);
            var boundedContextType = default(Type);

            if (entityType.IsBoundedContext(out boundedContextType))
            {
                var method = typeof(SpecificationContext).GetMethod("GetSpecificationFor");
                var genericMethod = method.MakeGenericMethod(boundedContextType);

                var specification = genericMethod.Invoke(null, new Object[] { });

                // Closing the container over both T and the bounded-context type lets callers
                // receive an ISpecificationContainer<T> while it wraps a specification built for
                // the bounded-context type.
                var containerType = typeof(MetadataSpecificationContainer<,>).MakeGenericType(entityType, boundedContextType);

                // Activator selects the container constructor that takes the specification object
                // as its single argument.
                return (ISpecificationContainer<T>)Activator.CreateInstance(containerType, specification);
            }

            return base.GetSpecificationFor<T>();
        }
    }
}
