/*
 * Lets callers that hold only a runtime Type reach SpecificationContext's generic methods. Each
 * public method passes a method name to ExecuteMethod, which finds the matching private static
 * generic method, closes it over the stored type and invokes it. GetMedata returns empty metadata
 * when no specification is registered for the type.
 */
namespace Foundation.Specification
{
    using System;
    using System.Reflection;
    using Foundation.Specification.Metadata;
    using Foundation.Specification.Summaries;

    public class SpecificationTyped : ISpecificationTyped
    {
        private Type _type;

        /// <summary>
        /// Initializes a new instance of the <see cref="Foundation.Specification.SpecificationTyped"/> class.
        /// </summary>
        /// <param name="entityType">Entity type.</param>
        public SpecificationTyped(Type entityType)
        {
            _type = entityType;
        }

        /// <summary>
        /// Gets the medata.
        /// </summary>
        /// <returns>The medata.</returns>
        /// <param name="actionType">Action type.</param>
        public SpecificationMetadata GetMedata(string actionType)
        {
            return (SpecificationMetadata)ExecuteMethod(_type, "GetMetadata", new object[] { actionType });
        }

        /// <summary>
        /// Validate the specified entity and actionType.
        /// </summary>
        /// <param name="entity">Entity.</param>
        /// <param name="actionType">Action type.</param>
        public IEntityValidationSummary Validate(object entity, string actionType)
        {
            return (IEntityValidationSummary)ExecuteMethod(_type, "Validate", new object[] { entity, actionType });
        }

        /// <summary>
        /// The names passed in must match a private static method here; an unknown name makes
        /// GetMethod return null, and MakeGenericMethod then throws. The public instance Validate
        /// is not matched because of the flags.
        /// </summary>
        private static object ExecuteMethod(Type entityType, string methodName, object[] parameters)
        {
            try
            {
                var methodInfo = typeof(SpecificationTyped)
                    .GetMethod(methodName, BindingFlags.NonPublic | BindingFlags.Static)
                    .MakeGenericMethod(entityType);
                return methodInfo.Invoke(null, parameters);
            }
            catch (TargetInvocationException e)
            {
                // Rethrows the exception raised inside the invoked method, so callers see it
                // rather than the reflection wrapper.
                throw e.InnerException;
            }
        }

        private static IEntityValidationSummary Validate<E>(E entity, string actionType)
        {
            return SpecificationContext.Validate<E>(actionType, entity);
        }

        private static SpecificationMetadata GetMetadata<E>(string actionType)
        {
            var specificationContainer = SpecificationContext.GetSpecificationFor<E>();
            // A type with no registered specification gets new, empty metadata instead of null.
            if (specificationContainer == null)
                return new SpecificationMetadata();
            return specificationContainer.GetMetadata(actionType);
        }
    }
}
