namespace Foundation.Specification
{
    using System;

    using Interfaces;

    /// <summary>
    /// Provides binding of specifications to a certain type and entity action.
    /// </summary>
    /// <typeparam name="T">Type of entities to be bound.</typeparam>
    public interface ISpecificationTypedBinding<T>
    {
        /// <summary>
        /// Indicates that the specification should be applied for a certain action name.
        /// </summary>
        /// <param name="action">Action name</param>
        /// <returns>Entity specification binding.</returns>
        ISpecificationTypedBinding<T> At(string action);

        /// <summary>
        /// Indicates that the specification should be applied on ADD action.
        /// </summary>
        /// <returns>Entity specification binding.</returns>
        ISpecificationTypedBinding<T> AtAdd();

        /// <summary>
        /// Indicates that the specification should be applied on UPDATE action.
        /// </summary>
        /// <returns>Entity specification binding.</returns>
        ISpecificationTypedBinding<T> AtUpdate();

        /// <summary>
        /// Indicates that the specification should be applied on REMOVE action.
        /// </summary>
        /// <returns>Entity specification binding.</returns>
        ISpecificationTypedBinding<T> AtRemove();

        /// <summary>
        /// Provides primary binding of a specification type to entities specification.
        /// </summary>
        /// <typeparam name="TSpecification">Specification type to be applied.</typeparam>
        /// <returns>Entity specification binding.</returns>
        ISpecificationTypedBinding<T> Apply<TSpecification>() where TSpecification : ISpecification<T>;
    }
}
