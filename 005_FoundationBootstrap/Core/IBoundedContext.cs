namespace Foundation.Core
{
    /// <summary>
    /// A contract interface that resolves to one entity per persistence schema.
    /// </summary>
    public interface IBoundedContext
    {
        long ID { get; }
    }
}
