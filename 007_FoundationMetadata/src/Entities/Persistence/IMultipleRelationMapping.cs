namespace Foundation.Metadata.Entities.Persistence
{
    /// <summary>
    /// Configures a one-to-many relation between a main entity and its child entities (what HasMany
    /// returns).
    /// </summary>
    public interface IMultipleRelationMapping<TMainEntity, TChildEntity> where TChildEntity : class
    {
    }
}
