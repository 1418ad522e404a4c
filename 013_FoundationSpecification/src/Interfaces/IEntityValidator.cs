namespace Foundation.Specification.Interfaces
{
    using System.Collections.Generic;

    using Summaries;

    /// <summary>
    /// Describes an entity validator.
    /// </summary>
    /// <typeparam name="T">Entity type.</typeparam>
    internal interface IEntityValidator<T>
    {
        /// <summary>
        /// Performs the property and class specification validations on the provided object.
        /// </summary>
        /// <param name="objectToValidate">Entity to be validated.</param>
        /// <param name="propertiesSpecifications">Entity property specifications.</param>
        /// <param name="classSpecifications">Entity class specifications.</param>
        /// <returns>Entity summary.</returns>
        IEntityValidationSummary Validate(T objectToValidate, IList<IPropertySpecificationHandler<T>> propertiesSpecifications, IList<IClassSpecification<T>> classSpecifications);
    }
}
