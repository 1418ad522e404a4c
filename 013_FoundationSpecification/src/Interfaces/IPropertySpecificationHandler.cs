namespace Foundation.Specification.Interfaces
{
    using System.Collections.Generic;
    using System.Linq.Expressions;

    using Metadata;
    using Summaries;

    /// <summary>
    /// Internal interface intended to hold the general contract for a propeny specification handler.
    /// </summary>
    /// <typeparam name="T">Entity type.</typeparam>
    internal interface IPropertySpecificationHandler<T>
    {
        /// <summary>
        /// Retrieves the property name.
        /// </summary>
        string PropertyName { get; }

        /// <summary>
        /// Retrieves the property accessor lambda expression.
        /// </summary>
        LambdaExpression FieldAccessor { get; }

        /// <summary>
        /// Binds the property accessor function to the provided object.
        /// </summary>
        /// <param name="parentObject">Entity instance to be bound.</param>
        void LateBind(T parentObject);

        /// <summary>
        /// Indicates whether the property should be present or not.
        /// </summary>
        bool Required { get; }

        /// <summary>
        /// Retrieves the names of all properties that are part of the validation.
        /// </summary>
        IList<string> Dependencies { get; }

        /// <summary>
        /// Performs the actual validation on the provided object.
        /// </summary>
        /// <param name="objectToValidate">Entity to be validated.</param>
        /// <returns>Summary outcome of the validation.</returns>
        PropertyValidationSummary Validate(T objectToValidate);

        /// <summary>
        /// Specifies property dependency tot the provided property.
        /// </summary>
        /// <param name="requiredPropertyName">Dependency name.</param>
        void SpecifyPropertyDependency(string requiredPropertyName);

        /// <summary>
        /// Provides handlers that the composite rule state has started.
        /// </summary>
        void PrepareCompositeRule();

        /// <summary>
        /// Provides handlers that the composite rule state has finished.
        /// </summary>
        void FinishCompositeRule();

        /// <summary>
        /// Retrieves all metadata related to the property specification.
        /// </summary>
        /// <returns>Metadata providers of the property specification.</returns>
        IList<IMetadataProvider> GetMetadataProviders();

        /// <summary>
        /// Retrieves all metadata related to the property specification.
        /// </summary>
        /// <returns>Property specification metadata.</returns>
        PropertySpecificationMetadata GetPropertyMetadata();
    }
}
