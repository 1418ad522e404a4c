// ReSharper disable once CheckNamespace
namespace Foundation.Persistence
{
    /// <summary>
    /// Tipo de operação
    /// </summary>
    public enum OperationType
    {
        /// <summary>
        /// Explicit values keep stored numbers stable; add new members at the end.
        /// </summary>
        Save = 0, Update = 1, Remove = 2, SaveOrUpdate = 3
    }
}
