// Stand-in for NHibernate.Envers (not served): the kind of change a revision records.
namespace NHibernate.Envers
{
    public enum RevisionType
    {
        Added,
        Modified,
        Deleted
    }
}
