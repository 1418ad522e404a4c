// The namespace Foundation.Persistence.Fetching, which the NHibernate fetch strategies import without
// using a member of it.
namespace Foundation.Persistence.Fetching
{
    internal static class NamespacePlaceholder
    {
    }
}
