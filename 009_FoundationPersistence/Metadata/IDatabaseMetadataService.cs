namespace Foundation.Persistence.Metadata
{
    /// <summary>
    /// Tells the version of the running system, compared with the database's.
    /// </summary>
    public interface IDatabaseMetadataService
    {
        string GetSystemVersion();
    }
}
