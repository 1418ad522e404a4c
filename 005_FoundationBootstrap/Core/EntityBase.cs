namespace Foundation.Core
{
    /// <summary>
    /// Base of every persisted entity. Identity values are always typed as long; members are virtual
    /// so that NHibernate can proxy the entities.
    /// </summary>
    public abstract class EntityBase
    {
        public virtual long ID { get; set; }
    }
}
