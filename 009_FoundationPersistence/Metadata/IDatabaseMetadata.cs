using Foundation.Core;

namespace Foundation.Persistence.Metadata
{
    /// <summary>
    /// The bounded context of the row that holds the database's version (encrypted).
    /// </summary>
    public interface IDatabaseMetadata : IBoundedContext
    {
        string Version { get; set; }
    }
}
