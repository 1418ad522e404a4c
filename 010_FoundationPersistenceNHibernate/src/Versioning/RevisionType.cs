/*
 * Kind of change stored on a revision, matched by name to Envers values.
 */
namespace Foundation.Persistence.NHibernate.Versioning
{
    public enum RevisionType
    {
        Added,
        Modified,
        Deleted
    }
}
