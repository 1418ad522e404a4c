using Foundation.Core;

// ReSharper disable once CheckNamespace
namespace Foundation.Persistence
{
    public enum ManipulatedDataOperation
    {
        /// <summary>
        /// Explicit values keep stored or serialized numbers stable; do not renumber.
        /// </summary>
        Create = 0, Update = 1, Remove = 2
    }
}
