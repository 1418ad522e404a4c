namespace Foundation.Metadata.Entities.Persistence.DataLoad
{
    /// <summary>
    /// A seed-data loader registered by a PersistenceDataLoadModule (PersistenceDataLoader&lt;T&gt;).
    /// </summary>
    public interface IPersistenceDataLoader
    {
    }
}
