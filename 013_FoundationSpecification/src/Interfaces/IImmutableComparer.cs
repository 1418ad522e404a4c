namespace Foundation.Specification.Interfaces
{
    using Summaries;

    /// <summary>
    /// Comparer used to check if immutability breaches are present.
    /// </summary>
    /// <typeparam name="T">Type of entity to be checked.</typeparam>
    public interface IImmutableComparer<T>
    {
        /// <summary>
        /// Compares the provided entities.
        /// </summary>
        /// <param name="databaseEntity">Entity original state.</param>
        /// <param name="userEntity">Entity current state.</param>
        /// <returns>Entity validation summary with potential immutability breaches.</returns>
        IEntityValidationSummary Compare(T databaseEntity, T userEntity);
    }
}
